using System;
using System.Collections;
using System.Collections.Generic;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric
{
    /// <summary>
    /// Liste d'entités
    /// </summary>
    /// <typeparam name="T"></typeparam>
    public interface IEntityList<T> : IEntity, IDisposable, IList where T : IEntity
    {
        /// <summary>
        /// Les entités sous forme de tableau
        /// </summary>
        T[] EntityList { get; set; }
    }
}
