/*
 * Provides a base for controller locators that keeps a required component host and resolves the
 * message broker for a component. The broker is whatever the component's TryGetForm(false)
 * returns, or else the host's own root component, looked up by the host's id.
 */
using System;

using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Services
{

	public abstract class BaseControllerLocator : IControllerLocator
	{
		private readonly IComponentHost _host;
		
		public abstract IBaseController CreateController(BaseComponent component);

		protected IComponentHost Host
		{
			get { return _host; }
		}

		protected BaseControllerLocator(IComponentHost host)
		{
		    if (host == null)
			{
				throw new ArgumentNullException("host");
			}
			
			_host = host;
		}

		protected IMessageBroker GetBroker(BaseComponent component)
		{
			IMessageBroker broker = component.TryGetForm(false);
			if (broker != null)
			{
				return broker;
			}
			
			BaseComponent root;
		    if (!Host.TryGetComponent(Host.Id, out root))
			{
				throw new ArgumentOutOfRangeException(string.Format("component not found: {0}", Host.Id));
			}
		    // The cast goes through object, so it compiles for any root type; a root that does not
		    // implement IMessageBroker throws InvalidCastException here.
		    broker = (IMessageBroker)(object)root;
			return broker;
		}
	}
}
