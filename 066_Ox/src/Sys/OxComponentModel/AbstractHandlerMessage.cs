/*
 * Wraps a subclass's message dispatch so that any exception it raises comes out as one framework
 * exception naming the concrete handler class, and supplies a lazily created lock object for
 * callers that synchronize on the handler.
 */
using System;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Sys.JalsaLio.Contracts;
using System.ComponentModel;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel
{
    [Serializable]
    [UnauthorizedRegistrationMessage]
    [NoRegisterType]
    public abstract class AbstractHandlerMessage : OxObject, IOxHandlerMessage, IITCSyncClasse
    {
        protected abstract IResult DoDispatch(object message);

        public IResult Dispatch(object message)
        {
            try
            {
                return DoDispatch(message);
            }
            catch (Exception e)
            {
                // GetType() gives the runtime type, so the report names the derived class, not
                // this abstract base.
                throw new OxOverrideMethodAppDomainHandlerException(GetType().FullName, OxErrorHelper.FindInnerException(e));
            }
        }

        private volatile object _syncRoot = null;
        [Browsable(false)]
        public object SyncRoot
        {
            get
            {
                if (_syncRoot == null)
                {
                    // CompareExchange stores the new object only while the field is still null, so
                    // threads racing on first access all return the same instance and any losing
                    // thread's object is discarded.
                    System.Threading.Interlocked.CompareExchange(ref _syncRoot, new object(), null);
                }
                return _syncRoot;
            }
        }

        [Browsable(false)]
        public abstract bool IsSynchronized { get; }
    }

}
