/*
 * Adds a typed Copy method beside the untyped ICloneable.Clone.
 */
using System;

namespace Ox.Framework.Sys.Interfaces
{
    public interface IITCloneable<T> : ICloneable
    {
        /// <summary>
        /// Dupplication
        /// </summary>
        T Copy();
    }
}
