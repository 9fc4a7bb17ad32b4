/*
 * Gives a control a message-context service by delegating to the service of the form returned by
 * TryGetForm(true). Each context it hands out is wrapped in a WrappedMessageContext tied to this
 * control.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Services
{
	public class WrappedMessageContextService : IMessageContextService
	{
		private readonly BaseControl _control;

		public WrappedMessageContextService(BaseControl control)
		{
			if(control == null)
			{
				throw new System.ArgumentNullException("control");
			}
			
			_control = control;
		}

		/// <summary>
		/// Explicit implementation, reachable only through the interface; it returns false when the
		/// form is missing or offers no service.
		/// </summary>
		bool IMessageContextService.HasMessageContext()
		{
			var service = _control.TryGetForm(true) as IMessageContextService;
			if(service == null)
			{
				return false;
			}

			return service.HasMessageContext();
		}

		public IMessageContext MessageContext()
		{
            var service = _control.TryGetForm(true) as IMessageContextService;
			if (service == null)
			{
				// Returns null rather than throwing, so callers must check before adding messages
				// or disposing.
				return null;
			}

			var context = service.MessageContext();
			return new WrappedMessageContext(_control, context);
		}
	}
}
