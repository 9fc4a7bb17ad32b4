// Written from the callers in this part (the original file is missing): the base contracts of
// the framework objects.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Runtime.Serialization;

namespace Ox.Framework.Sys.Interfaces
{
    public interface IITCBaseObject
    {
    }

    public interface IITCDisposable : IDisposable
    {
        event EventHandler Disposed;
    }

    public interface IITCInstance
    {
        bool IsReusable { get; }
    }

    public interface IITCAttribute
    {
    }

    public interface IITCDefinitionError
    {
        Exception Error { get; }
        Exception InnerException { get; }
        int Code { get; }
        string DetailException { get; }
        string ErrorMessage { get; }
    }

    public interface IITCObjectComparer<T> : IComparer, IEqualityComparer, IComparer<T>, IEqualityComparer<T>, IITCObject
    {
    }

    public interface IITCStringComparer : IITCObjectComparer<string>
    {
    }

    public interface IITCContextFormatter
    {
        void SetContextFormatter(IFormatter formatter);
    }

    public interface IITCNameObjectCollectionBase : ICollection
    {
    }

    public interface IITCLockInstance : IITCObject, IITCSyncClasse
    {
        bool IsLock { get; }
        void Lock(IITCDisposable owner, IITCObject instance);
        void UnLock(IITCDisposable owner, IITCObject instance);
    }
}
