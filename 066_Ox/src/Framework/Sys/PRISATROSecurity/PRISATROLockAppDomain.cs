// Written from the callers in this part (the original file is missing): a lock known by a
// name in the whole machine (a named semaphore), so that one instance only is used at a time
// by all the application domains that ask for it.
using System;
using System.Threading;
using Ox.Framework.Sys.Interfaces;

namespace Ox.Framework.Sys.PRISATROSecurity
{
    public interface IITCManagerLockRemoteInstance : IITCOwnerDispose, IITCSyncClasse
    {
        T LockRemoteInstance<T>(object owner, Guid idContextSecurity, string instance, ITCGEventTypeSenderHandle<T, IITCLockAppDomainResume> returnHandler);
        bool LockRemoteInstance(object owner, Guid idContextSecurity, string instance);
        bool LockRemoteInstance(object owner, Guid idContextSecurity, Type instance);
        bool LockRemoteInstance(object owner, Guid idContextSecurity, Guid instance);
        void UnLockRemoteInstance(object owner, string instance);
        void UnLockRemoteInstance(object owner, Type instance);
        void UnLockRemoteInstance(object owner, Guid instance);
        bool IsLock(object owner, string instance);
        bool IsLock(object owner, Type instance);
        bool IsLock(object owner, Guid instance);
        void UnLockAll(object owner);
    }

    /// <summary>The security context of a lock: locks of different contexts never meet.</summary>
    [Serializable]
    public sealed class ContextSecurityLockAppDomain
    {
        private static readonly Guid DefaultId = new Guid("6F1F3C52-1E1B-4C8A-9D55-0F3B7E2A9C10");
        private readonly Guid id;

        private ContextSecurityLockAppDomain(Guid id)
        {
            this.id = id;
        }

        public Guid Id { get { return id; } }

        public static ContextSecurityLockAppDomain NewContextSecurity(Guid id)
        {
            return new ContextSecurityLockAppDomain(id == Guid.Empty ? DefaultId : id);
        }

        public static ContextSecurityLockAppDomain NewDefaultContextSecurity()
        {
            return new ContextSecurityLockAppDomain(DefaultId);
        }
    }

    [Serializable]
    internal sealed class PRISATROLockAppDomainResume : PRISATROObject, IITCLockAppDomainResume
    {
        private readonly bool isError;
        private readonly bool isLock;
        private readonly string name;
        private readonly string id;
        private readonly IITCDefinitionError lockError;

        public PRISATROLockAppDomainResume(bool isError, bool isLock, string name, string id, IITCDefinitionError lockError)
        {
            this.isError = isError;
            this.isLock = isLock;
            this.name = name;
            this.id = id;
            this.lockError = lockError;
        }

        public bool IsError { get { return isError; } }
        public bool IsLock { get { return isLock; } }
        public string Name { get { return name; } }
        public string Id { get { return id; } }
        public IITCDefinitionError LockError { get { return lockError; } }

        public IITCLockAppDomainResume Copy()
        {
            return new PRISATROLockAppDomainResume(isError, isLock, name, id, lockError);
        }

        public object Clone()
        {
            return Copy();
        }
    }

    internal sealed class PRISATROLockAppDomain : PRISATROObject, IITCLockAppDomain
    {
        private readonly string name;
        private readonly string id;
        private readonly object syncRoot = new object();
        private Semaphore semaphore;
        private bool isLock;
        private IITCDefinitionError lockError;

        public PRISATROLockAppDomain(string name, ContextSecurityLockAppDomain contextSecurity)
        {
            if (string.IsNullOrEmpty(name))
                throw new PRISATROArgNullException("name");
            if (contextSecurity == null)
                throw new PRISATROArgNullException("contextSecurity");
            this.name = name;
            // The system name: the context and a hash of the name, so any name is accepted.
            this.id = "OxLock_" + contextSecurity.Id.ToString("N") + "_" + HashName(name);
        }

        private static string HashName(string value)
        {
            using (System.Security.Cryptography.SHA1 sha = System.Security.Cryptography.SHA1.Create())
            {
                byte[] hash = sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(value));
                return BitConverter.ToString(hash).Replace("-", string.Empty);
            }
        }

        public bool IsError { get { return lockError != null; } }
        public bool IsLock { get { return isLock; } }
        public IITCDefinitionError LockError { get { return lockError; } }
        public string Name { get { return name; } }
        public string Id { get { return id; } }
        public object SyncRoot { get { return syncRoot; } }
        public bool IsSynchronized { get { return true; } }

        /// <summary>Takes the lock without waiting; false when another holder has it.</summary>
        public bool Lock()
        {
            lock (syncRoot)
            {
                if (isLock)
                    return true;
                try
                {
                    lockError = null;
                    if (semaphore == null)
                        semaphore = new Semaphore(1, 1, id);
                    isLock = semaphore.WaitOne(0);
                }
                catch (Exception ex)
                {
                    lockError = new PRISATRODefinitionError(new LockInstanceException("Lock failed: " + name, ex), ex);
                    isLock = false;
                }
                return isLock;
            }
        }

        public void UnLock()
        {
            lock (syncRoot)
            {
                if (isLock)
                {
                    semaphore.Release();
                    isLock = false;
                }
            }
        }

        public IITCLockAppDomainResume GetResume()
        {
            return new PRISATROLockAppDomainResume(IsError, isLock, name, id, lockError);
        }

        protected override void ExpliciteDispose()
        {
            try
            {
                UnLock();
                if (semaphore != null)
                {
                    semaphore.Close();
                    semaphore = null;
                }
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }
    }
}
