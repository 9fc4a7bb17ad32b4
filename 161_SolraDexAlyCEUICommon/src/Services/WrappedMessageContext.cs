/*
 * Wraps a message context from a control's form. Messages go straight to the inner context.
 * Dispose closes that context and then, if the control implements IWithBinderService, calls
 * RequerySuggested on its binder.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Shared.Messages;
using System;

namespace SolraDex.AlyCE.UI.Common.Services
{
	public class WrappedMessageContext : IMessageContext, IDisposable
	{
		private readonly BaseControl _root;
		private readonly IMessageContext _context;

		public WrappedMessageContext(BaseControl root, IMessageContext context)
		{
			if(root == null)
			{
				throw new ArgumentNullException("root");
			}

			if (context == null)
			{
				throw new ArgumentNullException("context");
			}

			_root = root;
			_context = context;
		}

		public void Add(ProteoMessage msg)
		{
			_context.Add(msg);
		}

		public void Dispose()
		{
			// The inner context is disposed first, so RequerySuggested runs only after it has
			// finished.
			_context.Dispose();
			var binderService = (object)_root as IWithBinderService;
			if(binderService != null)
			{
				binderService.Binder.RequerySuggested();
			}		
		}
	}
}
