/*
 * Ties a registered component instance to its lifetime. Each T handed to OnInvokObj gets a
 * Disposed handler, so disposing the component runs the OnDisposedInstance hook, raises
 * DisposedInstance and then clears the held instance through SetNullInstance.
 */
using System;
using System.ComponentModel;

namespace Ox.Framework.Sys.RegisterClasse.Classes.ModeleInstance
{
    public abstract class PRISATROInfosComponentRegister<T> : PRISATROInstanceInfosClassRegister<T>
        where T : IComponent
    {
        public event EventHandler DisposedInstance;

        private void doDisposedInstance(object o, EventArgs e)
        {
            try
            {
                // Order: derived hook, then subscribers, then the instance is cleared; an
                // exception from either stops the clearing and is wrapped in PRISATROException.
                OnDisposedInstance();
                if (DisposedInstance != null)
                {
                    try
                    {
                        DisposedInstance(this, EventArgs.Empty);
                    }
                    catch (Exception _ex)
                    {
                        throw new PRISATROException("Exception levée l'évènement utilisateur.", _ex);
                    }
                }
                this.SetNullInstance();
            }
            catch (Exception _ex)
            {
                throw new PRISATROException("Exception levée dans la méthode dérivée", _ex);
            }
        }

        /// <summary>
        /// The base step runs before the handler is attached; each call attaches another handler,
        /// so an object passed twice runs the dispose sequence twice.
        /// </summary>
        protected override void OnInvokObj(T o)
        {
            base.OnInvokObj(o);
            o.Disposed += new EventHandler(doDisposedInstance);
        }

        /// <summary>
        /// Empty hook for derived classes, called first when the component is disposed.
        /// </summary>
        protected virtual void OnDisposedInstance()
        {
            
        }

        protected PRISATROInfosComponentRegister() { }
        public PRISATROInfosComponentRegister(int _Code) : base(_Code) { }
        public PRISATROInfosComponentRegister(string _NameRef) : base(_NameRef) { }
    }
}
