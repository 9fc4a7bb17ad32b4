using Ox.Sys.JalsaLio.Entity;
using System;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IQuantityEntity
    /// </summary>
    public interface IQuantityEntity : IEntity
    {
        /// <summary>
        /// Nullable flag that decides how Value is applied; both Append and Value may be left
        /// unset.
        /// </summary>
        Nullable<bool> Append { get; set; }
        Nullable<Int32> Value { get; set; }
    }
}
