/*
 * Base for synchronised wrappers of an IITCService. The wrapped service goes to the base
 * constructor, and DoInit records the init context as Owner, or null when the context is not an
 * IITCFactoryServices.
 */
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;

namespace Ox.Framework.Sys.PRISATROFactoryServices.Classes
{
    public abstract class PRISATROSyncService<T> : PRISATROBaseSyncService<T, IITCInfosService>, IITCSyncService
        where T : IITCService
    {
        private IITCFactoryServices owner;
        protected PRISATROSyncService(T in_Service)
            : base(in_Service)
        { 
        }

        #region IITCSyncService Members

        public IITCFactoryServices Owner
        {
            get { return this.owner; }
        }

        protected override void DoInit(object context, IITCInfosElement infosElement)
        {
            base.DoInit(context, infosElement);

            // PRISATROService reads Owner through IITCSyncService when it is synchronised, so this
            // value can also become the wrapped service's owner.
            this.owner = context as IITCFactoryServices;
        }
        #endregion
    }
}
