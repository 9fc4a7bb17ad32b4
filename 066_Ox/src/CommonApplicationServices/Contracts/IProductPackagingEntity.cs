/*
 * Combines the PriceIndex from IProductPackagingPerPriceEntity with the IITCMethodList contract
 * for packaging items. It adds Add, AddRange, two Clear overloads, Count and NoItemsFound over a
 * get-only ProductPackagingItems array.
 */
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProductPackagingEntity
    /// </summary>
    public interface IProductPackagingEntity : IProductPackagingPerPriceEntity, IITCMethodList<IProductPackagingItemEntity>
    {
        IProductPackagingItemEntity[] ProductPackagingItems { get; }
        void Add(IProductPackagingItemEntity ProductPackagingItemEntity);
        void AddRange(IProductPackagingItemEntity[] ProductPackagingItems);
        void Clear();
        void Clear(bool disposeAll);
        int Count { get; }
        bool NoItemsFound();
    }
}
