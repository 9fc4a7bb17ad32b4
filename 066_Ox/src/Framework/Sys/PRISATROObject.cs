/*
 * Base class that gives objects one dispose sequence, run either by an explicit Dispose call or by
 * the finalizer. Both paths run Dispose(bool); then the explicit path runs ExpliciteDispose and
 * raises ExpliciteDisposed while the finalizer path runs GCDispose; then both raise Disposed and
 * run FinalizeDispose. Each step's exception is wrapped in its own exception type, _disposing
 * makes a later Dispose call return at once, and DestroyType records which path ran. The class
 * also relays a new-instance notification to an overridable hook and an event.
 */
#region Using Directives
using System;
using System.ComponentModel;

using System.Xml.Serialization;

using Microsoft.Win32;

using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.RegisterClasse.Classes;
#endregion

namespace Ox.Framework.Sys
{
	/// <summary>
	/// Classe de base des objets n'ayant ni pointeurs, ni ressources
	/// </summary>
	[Serializable, XmlType(IncludeInSchema=false), SoapType(IncludeInSchema=false), NoRegisterType]
	public class PRISATROObject: PRISATROBaseObject, IITCObject, IITCRefClassParamRef
    {
		#region NonSerialised - Members
		/// <summary>
		/// Set at the end of the dispose sequence, in a finally block, whether or not a step threw.
		/// </summary>
		[NonSerialized]
		bool _disposing;
		/// <summary>
		/// Records which path started disposal: dt_Dispose from Dispose, dt_GC from the finalizer.
		/// </summary>
		[NonSerialized]
		PRISATRODestroyType _DestroyType = PRISATRODestroyType.dt_Dispose;
		#endregion

        #region Event - Disposed
        /// <summary>
        /// The field: target keeps the handler list out of serialization, so subscribers are not
        /// serialized along with the object.
        /// </summary>
        [field: NonSerialized]
        [Category("PRISATROObject"), Description("Se déclenche lorsque l'objet est détruit par l'appel de dispose. On peut utiliser cette évènement pour libérer des ressources gérées.")]
        public event System.EventHandler Disposed;

        private const string STR_Disposed = "Disposed";
        #endregion

        #region Event - ExpliciteDisposed
        /// <summary>
        /// Raised only on the explicit Dispose path, after ExpliciteDispose has returned.
        /// </summary>
        [field: NonSerialized]
        [Category("PRISATROObject"), Description("Se déclenche lorsque l'objet est détruit.On peut utiliser cette évènement pour libérer des ressources non-gérées. Les ressources gérées peuvent être déjà détruites!!!!")]
        public event System.EventHandler ExpliciteDisposed;

        private const string STR_ExpliciteDisposed = "ExpliciteDisposed";

        #endregion

        #region Properties - PRISATRODisposig
        
		[Browsable(false)] 
		public bool PRISATRODisposing	{ get { return _disposing; } }

        [Browsable(false)]
		public PRISATRODestroyType DestroyType { get { return _DestroyType;  } }
		#endregion

		#region Méthodes DoEvent

		/// <summary>
		/// Raises a handler with empty arguments; a PRISATROException from a handler is rethrown as
		/// is, any other exception is wrapped in EventDisposeException.
		/// </summary>
		private void doEvent(System.EventHandler eh,  String nameEvents)
		{
			if (eh != null)
			{
				try
				{
					eh(this, EventArgs.Empty);
				}
				catch (PRISATROException ITE)
				{
					// Permet de conserver l'info du Framework PRISATRO
					throw ITE;
				
				}
				catch (Exception E)
				{
					// The message names the concrete type and the event, for example "MyApp.Foo
					// --> Disposed".
					throw new EventDisposeException(string.Format("{0} --> {1}",this.GetType().FullName, nameEvents), E);
				}
			}	
		}
		#endregion

		#region DoInternalDispose
		/// <summary>
		/// Runs the steps in a fixed order, and any exception stops the remaining ones; the finally
		/// block still marks the object disposed and, on the explicit path, suppresses finalization
		/// so the GC does not run the sequence a second time.
		/// </summary>
		private void DoInternalDispose(bool expliciteDispose)
		{
			try
			{
				try
				{
					// Runs first, with true on the explicit path and false from the finalizer.
					Dispose(expliciteDispose);           
				}
				catch (Exception E)
				{
					throw new DisposeException("Error in : " + this.GetType().FullName, E);
				}
        
				// The two paths differ only here: explicit disposal runs ExpliciteDispose and
				// raises ExpliciteDisposed, while finalization runs GCDispose and raises no extra
				// event.
				if (expliciteDispose)
				{
					try
					{
						ExpliciteDispose();
					}
					catch (Exception E)
					{
						throw new ExpliciteDisposeException("Error in : " + this.GetType().FullName, E);
					}
					doEvent(this.ExpliciteDisposed,  PRISATROObject.STR_ExpliciteDisposed); 
				}
				else 
				{
					try
					{
						GCDispose();
					}
					catch (Exception E)
					{
						throw new GCDisposeException("Error in : " + this.GetType().FullName, E);
					}
				}
          
				// Raised on both paths, after the path-specific step.
				doEvent(this.Disposed,  PRISATROObject.STR_Disposed);	
        
				try
				{
					// Last step; it receives the same flag, so an override can tell the two paths
					// apart.
					FinalizeDispose(expliciteDispose);
				}
				catch (Exception E)
				{
					throw new DisposeException("Error in (FinalizeDispose): " + this.GetType().FullName, E);
				}
			}
			finally
			{
				// Runs even when a step threw, so an explicitly disposed object is not finalized
				// afterwards.
				if (expliciteDispose)
					GC.SuppressFinalize(this);
          
				// Set even after a failure, so a failed dispose is not retried by a later call.
				_disposing = true;
			}
		}
		#endregion

		#region Dispose
		[System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert,Flags=System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
		public void Dispose()
		{
			if (_disposing)
				return;
			_DestroyType = PRISATRODestroyType.dt_Dispose;
			// A repeated call returns at once and does not repeat the steps and events.
			DoInternalDispose(true);
		}
		#endregion

		#region Méthodes Virtual
		/// <summary>
		/// Overridable steps, all empty here: ExpliciteDispose runs only on the explicit path,
		/// GCDispose only from the finalizer, Dispose(bool) and FinalizeDispose on both.
		/// </summary>
		protected virtual void ExpliciteDispose() {}
		protected virtual void GCDispose() {}
		protected virtual void FinalizeDispose(bool isExpliciteDispose) {}
		protected virtual void Dispose(bool disposing){}
		#endregion

    
		#region Méthodes Overridables 
		/// <summary>
		/// On the finalizer path, exceptions from the steps are not propagated from the finalizer thread.
		/// </summary>
		~PRISATROObject()
		{
			// Set before the sequence starts, so overrides and handlers read dt_GC during
			// finalization.
			_DestroyType = PRISATRODestroyType.dt_GC;
			try
			{
				DoInternalDispose(false);
			}
			catch (Exception)
			{
				// An exception escaping a finalizer would end the process.
			}
		}
		#endregion

		#region Evenements - NewInstanceRefClass
		[Category("PRISATROObject"), Description("Se déclenche lorsque est Instancié par l'enregistreur de classes")] 
		public event INewInstanceRefClassHandler  OnINewInstance;
 
		/// <summary>
		/// Explicit interface entry for a new-instance notification: runs the
		/// DoOnNewInstanceRefClass hook first, then raises OnINewInstance; a failure in either is
		/// wrapped in PRISATROException, and a hook failure stops the event from being raised.
		/// </summary>
		void IITCRefClassParamRef.NewInstanceRefClass(Ox.Framework.Sys.ClassRegistery.IITCInfosClass InfosClass, IITCParamRef _ParamRef)
		{
			try
			{
				DoOnNewInstanceRefClass(InfosClass, _ParamRef);
			}
			catch (Exception E)
			{
				throw new PRISATROException("Erreur dans la méthode surchargée : " + this.GetType().ToString() + ".DoOnNewInstanceRefClass(...) !", E);
			}
			
			if (OnINewInstance != null)
			{	
				try
				{
					OnINewInstance.Invoke(this, new INewInstanceRefClassArgs(InfosClass, _ParamRef));
				}
				catch (Exception E)
				{
					throw new PRISATROException("Erreur dans l'évènement utilisateur (OnINewInstance)!", E);
				}
			}

		}
		#endregion
		#region Méthodes Protected
		// A surcharger si besoin - ne pas appeler Ancêtre
		protected virtual void DoOnNewInstanceRefClass(Ox.Framework.Sys.ClassRegistery.IITCInfosClass InfosClass, IITCParamRef _ParamRef) {}
		#endregion
	}
}
