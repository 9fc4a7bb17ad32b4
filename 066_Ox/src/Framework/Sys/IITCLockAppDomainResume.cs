/*
 * Snapshot of a lock: the same IsError, IsLock, Name, Id and LockError as IITCLockAppDomain, whose
 * GetResume returns it, but without Lock or UnLock; it clones typed and untyped.
 */
namespace Ox.Framework.Sys
{
    using System;
    using Ox.Framework.Sys.Interfaces;

    //INTERFACE Ox.Framework.Sys.IITCLockAppDomainResume;
    
    /// <summary>
    /// Lock a threading.
    /// </summary>
	public interface IITCLockAppDomainResume: IITCObject ,IITCDisposable,IITCloneable<IITCLockAppDomainResume>, ICloneable 
	{
        bool IsError { get; }
        bool IsLock { get; }

        string Name { get; }
        string Id { get; }
        IITCDefinitionError LockError { get; }

    }
}
