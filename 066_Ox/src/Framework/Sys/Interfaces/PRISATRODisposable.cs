/*
 * Declares framework objects that report whether disposal is under way and of what kind, and raise
 * an event on explicit disposal; owned variants take the owner when asked to dispose.
 */
using System;

namespace Ox.Framework.Sys.Interfaces
{
    public interface IITCObject : IITCDisposable, IDisposable , IITCBaseObject
    {
        bool PRISATRODisposing { get; }

        PRISATRODestroyType DestroyType { get; }

        event EventHandler ExpliciteDisposed;
    }

    public interface IITCOwnerDispose : IITCInstance, IITCObject
    {
        void Dispose(object owner);

        bool IsDisposable(object owner);
    }
}
