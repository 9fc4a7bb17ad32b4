/*
 * Gives components a single disposal path with overridable hooks. The sealed Dispose(bool) skips
 * the internal work in design mode. Otherwise DoInternalDispose runs DoDispose, then either
 * ExpliciteDispose and the ExpliciteDisposed event (disposing true) or GCDispose (disposing
 * false), and finally disconnects the object from remoting and sets the disposing flag so later
 * calls do nothing. Base Component disposal and then FinalizeDispose follow, and each hook failure
 * is wrapped in its own exception type carrying the concrete type name.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Lifetime;
using System.Drawing.Design;
using System.Security;

using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.RegisterClasse.Classes;

namespace Ox.Framework.Sys.ComposantModel
{
    public interface IITCComponent : IITCDisposable, System.ComponentModel.IComponent
    {
        /// <summary>
        /// PRISATROComponent raises this only on the explicit path, after ExpliciteDispose has
        /// returned without error.
        /// </summary>
        event EventHandler ExpliciteDisposed;

        // #######################
        /// <summary>
        /// Détermine le type de destructeur en cours
        //  <para>Dispose/Finalize=dt_Dispose, Desktroy=dt_Destroy</para>     
        /// </summary>
        PRISATRODestroyType DestroyType
        {
            get;
        }         		
    }

    // #######################
    /// <summary>
    /// Composant et non jetable 
    /// <para>Attention : les composants jetables dans un event ne doivent pas utiliser le contexte IContainer</para>
    /// </summary>
    [
    ToolboxItem(false),
    DesignerCategory("Component"),
    NoRegisterType,
    Serializable
    ]
    public class PRISATROComponent : Component, IITCComponent
    {
        // #######################
        /// <summary>
        /// Evenement appelé sur Dispose/Finalise
        ///<para>[PrisatroEvent]</para>
        /// </summary> 
        public event EventHandler ExpliciteDisposed;
        /// <summary>
        /// Becomes true once DoInternalDispose has run, even if a hook threw, and makes every later
        /// call return at once; it is not serialized.
        /// </summary>
        [NonSerialized]
        private bool disposing = false;
        /// <summary>
        /// Starts as dt_Dispose and is set back to it by the public Dispose().
        /// </summary>
        [NonSerialized]
        private PRISATRODestroyType destroyType = PRISATRODestroyType.dt_Dispose;
        private const string STR_Disposed="Disposed";
        private const string STR_ExpliciteDisposed="ExpliciteDisposed";
#region Properties
        [Browsable(false),
	    ]
	    public bool PRISATRODisposing
	    {
            get
            {
                return disposing;
            }
	    }
        // #######################
        [Browsable(false),
        ]	
        public PRISATRODestroyType DestroyType
        {
            get
            {
                return destroyType;
            }
        }

        // #######################
        [
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
        XmlIgnore(),
        Browsable(false),
        ]
        public override ISite Site
        {
            get 
            { 
                return base.Site;
            }
            set 
            { 
                base.Site = value;
            }
        }
#endregion
#region ExpliciteDispose/Finalize
        // #######################
        private void doEvent(EventHandler eh,string nameEvents)
        {
            // With no subscribers nothing happens. Framework exceptions pass through unchanged;
            // any other exception is wrapped in EventDisposeException whose message is the type's
            // full name, " --> " and the event name, for example "My.Comp --> ExpliciteDisposed".
            if (eh != null)
            {
                try
                {
                    eh(this,EventArgs.Empty);
                }
                catch(PRISATROException e)
                {
                    throw e;
                }
                catch (Exception e)
                {
                    throw new EventDisposeException(this.GetType().FullName+" --> "+nameEvents,e); 
                }
            }
        }

        // #######################
        private void DoInternalDispose(bool expliciteDispose)
        {
            // Repeat calls stop here, so the hooks and the event run at most once per instance.
            if (disposing)
                return;

            try
            {
                try
                {
                    // DoDispose runs first on both paths; a failure is wrapped in DisposeException
                    // and skips the remaining hooks, but the finally block still runs.
                    this.DoDispose(expliciteDispose);
                }
                catch (Exception e)
                {
                    throw new DisposeException("Error in : " + this.GetType().FullName, e);
                }

                if (expliciteDispose)
                {
                    try
                    {
                        this.ExpliciteDispose();
                    }
                    catch (Exception e)
                    {
                        throw new ExpliciteDisposeException("Error in : " + this.GetType().FullName, e);
                    }

                    // Subscribers are called only after the derived explicit clean-up has
                    // finished.
                    this.doEvent(ExpliciteDisposed, PRISATROComponent.STR_ExpliciteDisposed);
                }
                else
                {
                    try
                    {
                        // Reached when Dispose(false) is called, which Component does from its
                        // finalizer.
                        this.GCDispose();
                    }
                    catch (Exception e)
                    {
                        throw new GCDisposeException("Error in : " + this.GetType().FullName, e);
                    }
                }

            }
            finally
            {
                // Because of the early return above, this is reached only on the first pass, so
                // the object is disconnected from remoting once, even when a hook threw.
                if (!disposing)
                {
                    RemotingServices.Disconnect(this);
                }

                disposing = true;
            }
        }
#endregion
	[Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
	    protected bool DesignMode
	    {
            get
            {
                // Hides Component.DesignMode and adds ComponentUtils.IsDesignMode to the
                // site-based check.
                return base.DesignMode || ComponentUtils.IsDesignMode(this);
            }
	    }
#region Overrides Dispose
        // #######################
        protected sealed override void Dispose(bool disposing) //fermeture universelle
        {
            try
            {
                // In design mode none of the hooks in DoInternalDispose run, but base disposal and
                // FinalizeDispose still do.
                if (!this.DesignMode)
                    DoInternalDispose(disposing);
            }
            finally
            {
                base.Dispose(disposing);
            }

            // FinalizeDispose
            try
            {
                // Runs after base.Dispose on every call, repeats and design mode included, with
                // the same flag; its errors are wrapped in DisposeException.
                this.FinalizeDispose(disposing);
            }
            catch (Exception e)
            {
                throw new DisposeException("Error in (FinalizeDispose): " + this.GetType().FullName, e);
            }
        }

        protected virtual void ExpliciteDispose()
        {
        }

        protected virtual void GCDispose()
        {
        }

        protected virtual void FinalizeDispose(bool isExpliciteDispose)
        {
        }
        
        protected virtual void DoDispose(bool disposing)
        {

        }
#endregion

        [System.Security.Permissions.ReflectionPermission(System.Security.Permissions.SecurityAction.Assert,MemberAccess=true)]
        public void Dispose()
        {
            // Component.Dispose() calls Dispose(true) and suppresses finalization, so this leads
            // to the explicit path.
            destroyType = PRISATRODestroyType.dt_Dispose;
            base.Dispose();
        }
#region Creation
        // #######################
        public PRISATROComponent(System.ComponentModel.IContainer container)
        {
            // Required for Windows.Forms Class Composition Designer support
            if (container != null)
            {
                // Adding to the container sites the component and makes the container dispose it
                // when the container itself is disposed.
                container.Add(this);
            }
        }
        
        // #######################
        public PRISATROComponent() : this(null)
        {
        }
#endregion
    }
}
