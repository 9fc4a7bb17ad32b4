/*
 * Holds a modification date range, a nullable visibility flag, four category slots and a get-only
 * array of product ids.
 */
using Ox.Sys.JalsaLio.Entity;
using System;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProductListEntity
    /// </summary>
    public interface IProductListEntity : IEntity
    {
        /// <summary>
        /// Both dates are non-nullable DateTime, so an unset bound reads as DateTime.MinValue.
        /// </summary>
        DateTime LatestModifiedDateStart { get; set; }
        DateTime LatestModifiedDateEnd { get; set; }
        Nullable<bool> Visible { get; set; }
        ICategoryEntity Category1 { get; set; }
        ICategoryEntity Category2 { get; set; }
        ICategoryEntity Category3 { get; set; }
        ICategoryEntity Category4 { get; set; }
        IProductIdEntity[] ProductList { get; }
    }
}
