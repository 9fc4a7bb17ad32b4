/*
 * Relays a context's OnError notifications to its own AsyncOnError subscribers through the
 * _AsyncEvent machinery, and reports itself as an asynchronous operation. The subscription is made
 * in the constructor, and each error argument is copied before it is forwarded.
 */
using System;

using System.Runtime;
using System.Runtime.CompilerServices;

using Ox.Sys.ModelException;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using System.Xml.Serialization;
using System.Security;
using System.Security.Permissions;
using System.Security.Policy;
using Ox.Framework.Sys.Interfaces;

namespace Ox.Sys.OxComponentModel
{
	/// <summary>
	/// IOxAppDomainContext with events.
	/// </summary>
	[Serializable]
	internal sealed class OxAppDomainContextAsyncEvents : _AsyncEvent
	{
		#region AsyncOnError
		/// <summary>
		/// Key object that identifies this event's handler list in AddEvent, RemoveEvent and
		/// DoEvent.
		/// </summary>
		private object _AsyncOnError = new object();
		public event OxAppDomainErrorHandler AsyncOnError
		{
			add
			{
				this.AddEvent(this._AsyncOnError, value);
			}
			remove
			{
				this.RemoveEvent(this._AsyncOnError, value);
			}
		}
		#endregion

		public override bool IsAsyncOperation
		{
			get { return true; }
		}

		public OxAppDomainContextAsyncEvents(IOxAppDomainContext appDomainContext)
		{
			appDomainContext.OnError += new OxAppDomainErrorHandler(appDomainContext_OnError);
		}

		private void appDomainContext_OnError(object sender, IOxAppDomainErrorArgs args)
		{
			IITCObject arg = (IITCObject)args.Copy();
			this.DoEvent(sender, this._AsyncOnError, ref arg);
		}
	}
}
