/*
 * Base class for services that learn their owning factory in DoInit, either from their
 * synchronised wrapper or from the init context.
 */
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;

namespace Ox.Framework.Sys.PRISATROFactoryServices.Classes
{
    public abstract class PRISATROService : PRISATROBaseService<IITCInfosService>, IITCRefSyncService
    {
        private IITCFactoryServices owner;
        protected PRISATROService()
        {

        }

        #region IITCRefSyncService Members

        public IITCFactoryServices Owner
        {
            get { return this.owner; }
        }

        protected override void DoInit(object context, IITCInfosElement infosElement)
        {
            base.DoInit(context, infosElement);
            // When synchronised, the owner is read from the wrapper instance, and the cast throws
            // if that wrapper is not an IITCSyncService. Otherwise, a context that is not an
            // IITCFactoryServices leaves Owner null.
            if (this.IsSynchronized)
                this.owner = ((IITCSyncService)this.InstanceSyncService).Owner;
            else
                this.owner = context as IITCFactoryServices;
        }
        #endregion
    }
}
