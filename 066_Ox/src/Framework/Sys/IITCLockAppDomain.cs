namespace Ox.Framework.Sys
{
    using Ox.Framework.Sys.Interfaces;

    //INTERFACE Ox.Framework.Sys.IITCLockAppDomain;
    
    /// <summary>
    /// Lock a threading.
    /// </summary>
	public interface IITCLockAppDomain: IITCObject ,IITCDisposable, IITCSyncClasse
	{
        /// <summary>
        /// When Lock returns false, IsError and LockError describe the reason.
        /// </summary>
        bool IsError { get; }
        bool IsLock { get; }
        bool Lock();
        IITCDefinitionError LockError { get; }
        /// <summary>
        /// Each successful Lock must be paired with a call to UnLock.
        /// </summary>
        void UnLock();
        string Name { get; }
        string Id { get; }
        /// <summary>
        /// Return the resume the lock.
        /// </summary>
        /// <returns></returns>
        IITCLockAppDomainResume GetResume();
    }
}
