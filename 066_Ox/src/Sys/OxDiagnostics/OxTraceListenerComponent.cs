/*
 * Wraps a TraceListener as a designer component. It adds itself to the global Trace.Listeners
 * collection when constructed and forwards its trace, write, flush and close calls to an inner
 * Listener. The inner listener starts as a shared static listener whose Write and WriteLine
 * discard their text, so nothing is written until Listener is replaced. Disposal removes the
 * component from its container, raises ExpliciteDisposed for explicit disposal and then Disposed.
 * It then unregisters from Trace.Listeners, disconnects from remoting, and finally runs the base
 * TraceListener disposal.
 */
namespace Ox.Sys.OxDiagnostics
{
	using System;
	using System.Diagnostics;
	using System.Security.Permissions;
	using System.ComponentModel;
	using System.Xml.Serialization;
	using Ox.Framework.Sys.Interfaces;
	using Ox.Framework.Sys;
	using Ox.Framework.Sys.Utils;

	/// <summary>
	/// Classe de type <see cref="TraceListener"/> pouvant servir de composant.
	/// </summary>
	[HostProtection(SecurityAction.LinkDemand, Synchronization=true )]
	[Serializable()]
	public class OxTraceListenerComponent : TraceListener, Ox.Framework.Sys.ComposantModel.IITCComponent
	{
		/// <summary>
		/// One silent listener is shared by every instance as the starting inner listener.
		/// Base-class write paths that end in Write or WriteLine produce no output through it.
		/// </summary>
		private static readonly Ox.Sys.OxDiagnostics.OxTraceListenerComponent.DefaultTraceListener _TraceListener = new Ox.Sys.OxDiagnostics.OxTraceListenerComponent.DefaultTraceListener();

		#region Serializable class DefaultTraceListener
		[Serializable()]
		private sealed class DefaultTraceListener : TraceListener
		{
			public override void Write(string message)
			{
			}

			public override void WriteLine(string message)
			{
			}
		}
		#endregion

		private TraceListener _Listener;

		/// <summary>
		/// Falls back to ToString when no name is set or the name is blank. For example, an unsited
		/// instance reports "Ox.Sys.OxDiagnostics.OxTraceListenerComponent", and a sited one
		/// reports "siteName [type]".
		/// </summary>
		public override string Name
		{
			get
			{
				if (STRUtils.IsNullOrWhiteSpace(base.Name))
					return this.ToString();
				else
					return base.Name;
			}
			set
			{
				base.Name = value;
			}
		}

		/// <summary>
		/// Must hold a listener whenever trace calls arrive, because every forwarding override
		/// below calls through it without a null check.
		/// </summary>
		[Browsable(false)]
		public TraceListener Listener
		{
			get { return this._Listener; }
			set { _Listener = value; }
		}

		/// <summary>
		/// Constructeur d'initialisation. 
		/// </summary>
		public OxTraceListenerComponent()
			: this(null)
		{
		}

		/// <summary>
		/// Constructeur d'initialisation. 
		/// </summary>
		/// <param name="container">An IContainer that represents the container for the component.</param>
		public OxTraceListenerComponent(IContainer container)
		{
			// Without a container, a new Guid string becomes the name.
			if (container != null)
				container.Add(this);
			else
				this.Name = Guid.NewGuid().ToString();
			this._Listener = Ox.Sys.OxDiagnostics.OxTraceListenerComponent._TraceListener;
			// Registration happens during construction, so from here on Trace output reaches this
			// component until Dispose removes it.
			Trace.Listeners.Add(this);
		}

		#region TraceListener override members

		public override void Close()
		{
			this.Listener.Close();
		}
		public override System.Runtime.Remoting.ObjRef CreateObjRef(Type requestedType)
		{
			return this.Listener.CreateObjRef(requestedType);
		}
		public override sealed void Fail(string message)
		{
			this.Listener.Fail(message);
		}
		public override sealed void Fail(string message, string detailMessage)
		{
			this.Listener.Fail(message, detailMessage);
		}
		public override sealed void Write(string message, string category)
		{
			this.Listener.Write(message, category);
		}
		public override sealed void Flush()
		{
			this.Listener.Flush();
		}
		/// <summary>
		/// Reports the inner listener's value, so Trace's locking decision for this component
		/// follows the wrapped listener.
		/// </summary>
		public override sealed bool IsThreadSafe
		{
			get { return this.Listener.IsThreadSafe; }
		}
		public override sealed void Write(string message)
		{
			this.Listener.Write(message);
		}
		public override sealed void WriteLine(string message)
		{
			this.Listener.WriteLine(message);
		}
		public override sealed void TraceData(TraceEventCache eventCache, string source, TraceEventType eventType, int id, object data)
		{
			this.Listener.TraceData(eventCache, source, eventType, id, data);
		}
		public override sealed void TraceEvent(TraceEventCache eventCache, string source, TraceEventType eventType, int id)
		{
			this.Listener.TraceEvent(eventCache, source, eventType, id);
		}
		public override sealed void TraceEvent(TraceEventCache eventCache, string source, TraceEventType eventType, int id, string message)
		{
			this.Listener.TraceEvent(eventCache, source, eventType, id, message);
		}
		public override sealed void TraceTransfer(TraceEventCache eventCache, string source, int id, string message, Guid relatedActivityId)
		{
			this.Listener.TraceTransfer(eventCache, source, id, message, relatedActivityId);
		}
		public override sealed void TraceData(TraceEventCache eventCache, string source, TraceEventType eventType, int id, params object[] data)
		{
			this.Listener.TraceData(eventCache, source, eventType, id, data);
		}
		public override sealed void TraceEvent(TraceEventCache eventCache, string source, TraceEventType eventType, int id, string format, params object[] args)
		{
			this.Listener.TraceEvent(eventCache, source, eventType, id, format, args);
		}
		public override sealed void Write(object o)
		{
			this.Listener.Write(o);
		}
		public override sealed void Write(object o, string category)
		{
			this.Listener.Write(o, category);
		}
		public override sealed void WriteLine(object o)
		{
			this.Listener.WriteLine(o);
		}
		public override sealed void WriteLine(object o, string category)
		{
			this.Listener.WriteLine(o, category);
		}
		public override sealed void WriteLine(string message, string category)
		{
			this.Listener.WriteLine(message, category);
		}

		#endregion

		#region Others members

		#region IITCObject members

		public event EventHandler ExpliciteDisposed;
		public event EventHandler Disposed;

		#region Const
		private const string STR_Disposed = "Disposed";
		private const string STR_ExpliciteDisposed = "ExpliciteDisposed";
		#endregion

		#region Propriétés

		/// <summary>
		/// Checked at the start of DoInternalDispose and set at its end, so a repeated Dispose
		/// returns at once. Because it is not serialized, a deserialized copy starts out as not
		/// disposed.
		/// </summary>
		[NonSerialized]
		private bool disposing = false;
		[Browsable(false)]
		public bool PRISATRODisposing
		{
			get
			{
				return this.disposing;
			}
		}

		[NonSerialized]
		private PRISATRODestroyType destroyType = PRISATRODestroyType.dt_Dispose;
		[Browsable(false)]
		public PRISATRODestroyType DestroyType
		{
			get
			{
				return this.destroyType;
			}
		}

		#endregion

		#region Events
		/// <summary>
		/// An PRISATROException from a handler propagates as it is. Any other exception is wrapped with
		/// the type and event name, for example "Ox.Sys.OxDiagnostics.OxTraceListenerComponent
		/// --&gt; Disposed".
		/// </summary>
		private void doEvent(EventHandler eh, string nameEvents)
		{
			if (eh != null)
			{
				try
				{
					eh(this, System.EventArgs.Empty);
				}
				catch (PRISATROException ex)
				{
					throw ex;
				}
				catch (Exception ex)
				{
					throw new EventDisposeException(string.Format("{0} --> {1}", this.GetType().FullName, nameEvents), ex);
				}
			}
		}
		#endregion

		#region Dispose

		/// <summary>
		/// Manage the dispose purpose
		/// </summary>
		/// <param name="expliciteDispose">explicite dispose</param>
		private void DoInternalDispose(bool expliciteDispose)
		{
			if (this.disposing)
				return;

			// The finally block runs even if a Disposed handler throws. The component still leaves
			// Trace.Listeners, is disconnected from remoting and is marked as disposed.
			try
			{
				//
				// Do actions.
				//
				lock (this)
				{
					// The component is detached from its container under the instance lock before
					// any event fires, so the container no longer lists it.
					if (!(this.site == null) && !(this.site.Container == null))
						this.site.Container.Remove(this);
				}
				// ExpliciteDisposed fires only for Dispose(true). Disposed then fires on both
				// paths.
				if (expliciteDispose)
				{
					this.doEvent(this.ExpliciteDisposed, OxTraceListenerComponent.STR_ExpliciteDisposed);
				}
				this.doEvent(this.Disposed, OxTraceListenerComponent.STR_Disposed);
			}
			finally
			{
				//
				// Post actions
				//
				Trace.Listeners.Remove(this);
				if (!this.disposing)
					System.Runtime.Remoting.RemotingServices.Disconnect(this);
				this.disposing = true;
			}
		}

		/// <summary>
		/// This component's own cleanup runs before base.Dispose, and the base call still happens
		/// if that cleanup throws.
		/// </summary>
		[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
		protected override void Dispose(bool disposing)
		{
			try
			{
				this.DoInternalDispose(disposing);
			}
			finally
			{
				base.Dispose(disposing);
			}
		}
		#endregion

		#region IComponent Members

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public IContainer Container
		{
			get
			{
				// Returns null when the component is not sited.
				ISite s = this.site;
				if (s != null)
					return s.Container;
				else
					return null;
			}
		}
		#endregion
		#region ISite Members

		/// <summary>
		/// Assigned through Site and excluded from XML serialization. Container, ToString and
		/// DesignMode all depend on it.
		/// </summary>
		private ISite site;
		[XmlIgnore()]
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ISite Site
		{
			get { return this.site; }
			set { this.site = value; }
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		protected bool DesignMode
		{
			get
			{
				return ComponentUtils.IsDesignMode(this);
			}
		}
		#endregion

		/// <summary>
		/// Example: a component sited as "trace1" gives "trace1
		/// [Ox.Sys.OxDiagnostics.OxTraceListenerComponent]". Without a site, only the full type
		/// name is returned.
		/// </summary>
		public override string ToString()
		{
			ISite s = this.site;
			if (s != null)
				return s.Name + " [" + this.GetType().FullName + "]";

			return this.GetType().FullName;
		}
		#endregion
		#endregion
	}
}
