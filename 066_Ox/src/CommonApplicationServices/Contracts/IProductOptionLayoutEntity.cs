/*
 * Carries a nullable LayoutType integer on top of IValnetiaEntity, as input to the option layout
 * update.
 */
using Ox.Sys.JalsaLio.Entity;
using System;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProductOptionLayoutEntity
    /// </summary>
    public interface IProductOptionLayoutEntity : IValnetiaEntity, IEntity
    {
        Nullable<int> LayoutType { get; set; }
    }
}
