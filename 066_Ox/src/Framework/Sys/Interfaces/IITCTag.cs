/*
 * Holds a disposable, synchronizable tag object that is set through a call that also receives a
 * lock object.
 */
using System;

namespace Ox.Framework.Sys.Interfaces
{
    public interface IITCTag: IDisposable , IITCSyncClasse
    {
        void SetTag(object instanceLock, object tag);
        object Tag { get; }
    }
}
