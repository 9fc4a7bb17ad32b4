/*
 * Keeps a table of named application-domain locks that belong to one owner object, so callers can
 * lock, test and release instances identified by GUID, AppDomain, assembly, assembly name, type or
 * string. Every public call first checks that the caller passes the same owner reference given at
 * construction. It then turns the instance into a string key through a name-builder delegate and
 * works on the Hashtable under its SyncRoot. Locking builds a lock object through LockAppDomain,
 * keeps it only if its Lock call succeeds, and hands a resume of the attempt to a return handler.
 * Dispose(owner) detaches a guard handler that otherwise throws when ExpliciteDisposed is raised.
 */
#region Using Directives

using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATRORuntime;
using Ox.Framework.Sys.Utils;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Threading;
using Ox.Framework.Sys.RegisterClasse.Classes;
using TypeOfgevent = System.Guid;

#endregion Using Directives

namespace Ox.Framework.Sys.PRISATROSecurity {
    #region PRISATROManagerLockRemoteInstance

    [NoRegisterType]
    internal sealed class PRISATROManagerLockRemoteInstance : PRISATROObject, IITCManagerLockRemoteInstance {

        #region Fields

        /// <summary>
        /// Maps each key from a name builder to the IITCLockAppDomain that holds that lock, with at
        /// most one entry per key; its SyncRoot serializes all table operations.
        /// </summary>
        private Hashtable locks;

        /// <summary>
        /// Compared by reference in CheckOwner and IsDisposable, so a different object that is
        /// equal by Equals is still rejected.
        /// </summary>
        private Object owner;

        #endregion Fields

        #region Constructor

        /// <summary>
        /// A null owner is refused because every later call needs a reference to compare against.
        /// </summary>
        public PRISATROManagerLockRemoteInstance(object owner) {
            if (owner == null) {
                throw new PRISATROArgNullException("owner");
            }
            locks = new Hashtable();
            this.owner = owner;

            // Hooks the guard so that a disposal that does not go through Dispose(owner) reaches
            // Lock_ExpliciteDisposed.
            ExpliciteDisposed += new EventHandler(Lock_ExpliciteDisposed);
        }

        /// <summary>
        /// Throws on every call and names the sender's type; only Dispose(owner) detaches it.
        /// </summary>
        static void Lock_ExpliciteDisposed(object sender, EventArgs e) {
            throw new UnauthorizedReleaseException("-Lock_ExpliciteDisposed- Sender : " + (sender.GetType().FullName));
        }

        /// <summary>
        /// The owner is checked before the guard is removed, so a wrong owner throws before
        /// anything is released.
        /// </summary>
        public void Dispose(Object owner) {
            CheckOwner(owner);

            // A new delegate to the same static method compares equal to the one added in the
            // constructor, so this removal detaches it.
            ExpliciteDisposed -= new EventHandler(Lock_ExpliciteDisposed);
            Dispose();
        }

        /// <summary>
        /// Unlocks and disposes every held lock, then frees the table and drops the owner; base
        /// disposal runs even if an unlock throws.
        /// </summary>
        protected override void ExpliciteDispose() {
            try {
                InnerUnLockAll();
                ClassUtils.FreeAndNull(ref locks);
                owner = null;
            }
            finally {
                base.ExpliciteDispose();
            }
        }

        /// <summary>
        /// A null owner throws an argument-null exception and a different reference throws
        /// UnauthorizedLockException, in both cases before SyncRoot is taken.
        /// </summary>
        private void CheckOwner(Object owner) {
            if (owner == null) {
                throw new PRISATROArgNullException("owner");
            }

            if (this.owner != owner) {
                throw new UnauthorizedLockException("owner");
            }
        }

        /// <summary>
        /// The entry leaves the table before UnLock is called, so if UnLock or Dispose throws, the
        /// key is already gone. For example, unlocking the string "Db" twice throws
        /// NoLockInstanceException the second time.
        /// </summary>
        private void InnerUnLock<Instance>(Object owner, Instance instance, ITCGEventTypeSenderHandle<string, Instance> builderNameHandler)
        {
            CheckOwner(owner);
            lock (SyncRoot)
            {
                // The name builder runs inside the lock, and a null, empty or whitespace key is
                // refused.
                var name = builderNameHandler(instance);
                if (name.IsNullOrWhiteSpace())
                    throw new PRISATROArgumentException("instance not defined (builderNameHandler " + builderNameHandler.GetType().FullName + ")");

                if (!locks.ContainsKey(name))
                    throw new NoLockInstanceException(name);

                IITCLockAppDomain lockAppDomain = (IITCLockAppDomain)locks[name];
                locks.Remove(name);

                lockAppDomain.UnLock();
                lockAppDomain.Dispose();
            }
        }

        /// <summary>
        /// Reports only whether this manager's table holds the key; it asks nothing of the lock
        /// object itself.
        /// </summary>
        private bool InnerIsLock<Instance>(Object owner, Instance instance, ITCGEventTypeSenderHandle<string, Instance> builderNameHandler)
        {
            CheckOwner(owner);
            lock (SyncRoot)
            {
                var name = builderNameHandler(instance);
                if (name.IsNullOrWhiteSpace())
                    throw new PRISATROArgumentException("instance not defined (builderNameHandler " + builderNameHandler.GetType().FullName + ")");

                return locks.ContainsKey(name);
            }
        }

        /// <summary>
        /// Steps: check the owner, build the key, refuse blank or already-held keys, create a lock
        /// with a security context from idContextSecurity, try Lock, then pass a resume to
        /// returnHandler. Everything runs under SyncRoot, so when two threads lock the same key,
        /// the second one sees the duplicate.
        /// </summary>
        private T InnerLockInstance<T, Instance>(Object owner, Guid idContextSecurity, Instance instance, ITCGEventTypeSenderHandle<string, Instance> builderNameHandler, ITCGEventTypeSenderHandle<T, IITCLockAppDomainResume> returnHandler)
        {
            CheckOwner(owner);
            lock (SyncRoot)
            {
                var identif = builderNameHandler(instance);
                if (identif.IsNullOrWhiteSpace())
                    throw new PRISATROArgumentException("identif not defined (builderNameHandler " + builderNameHandler.GetType().FullName + ")");

                // A key already held throws DuplicateLockInstanceException instead of returning
                // false; a false result comes only from a failed Lock call.
                if (locks.ContainsKey(identif))
                    throw new DuplicateLockInstanceException(identif);

                IITCLockAppDomain lockAppDomain = LockAppDomain.NewLockAppDomain(identif, ContextSecurityLockAppDomain.NewContextSecurity(idContextSecurity));

                IITCLockAppDomainResume resum = null;

                // On success the lock object stays in the table until it is unlocked, and its
                // resume is read after it is stored.
                if (lockAppDomain.Lock())
                {
                    locks.Add(identif, lockAppDomain);
                    resum = lockAppDomain.GetResume();
                }
                else
                {
                    // On failure the resume is read before the lock object is freed, so the
                    // handler still sees the outcome while the table keeps nothing.
                    try
                    {
                        resum = lockAppDomain.GetResume();
                    }
                    finally
                    {
                        ClassUtils.FreeAndNull(ref lockAppDomain);
                    }
                }

                // The resume is freed once the handler returns, so a handler must copy what it
                // needs instead of keeping the resume; with DefaultReturnHandler the result is
                // resum.IsLock.
                try
                {
                    return returnHandler(resum);
                }
                finally
                {
                    ClassUtils.FreeAndNull(ref resum);
                }
            }
        }

        #endregion Constructor

        #region Public Methods

        #region LockRemoteInstance

        /// <summary>
        /// The string shortcut goes through the generic overload with NameByString, so the null
        /// checks on the delegates run there.
        /// </summary>
        public T LockRemoteInstance<T>(Object owner, Guid idContextSecurity, string instance, ITCGEventTypeSenderHandle<T, IITCLockAppDomainResume> returnHandler)
        {
            return LockRemoteInstance<T, string>(owner, idContextSecurity, instance, ManagerLogRemoteInstance.NameByString, returnHandler);
        }

        /// <summary>
        /// Null delegates are refused here because the private helpers call both without checking.
        /// </summary>
        public T LockRemoteInstance<T, Instance>(Object owner, Guid idContextSecurity, Instance instance, ITCGEventTypeSenderHandle<string, Instance> builderNameHandler, ITCGEventTypeSenderHandle<T, IITCLockAppDomainResume> returnHandler)
        {
            if (builderNameHandler == null)
                throw new PRISATROArgumentException("builderNameHandler");
            if (returnHandler == null)
                throw new PRISATROArgumentException("returnHandler");

            return InnerLockInstance(owner, idContextSecurity, instance, builderNameHandler, returnHandler);
        }

        /// <summary>
        /// Each Boolean overload uses a fixed name builder for its instance type and uses
        /// DefaultReturnHandler; this one keys the Guid by its string form.
        /// </summary>
        public Boolean LockRemoteInstance(object owner, Guid idContextSecurity, TypeOfgevent instance)
        {
            return InnerLockInstance(owner, idContextSecurity, instance, ManagerLogRemoteInstance.NameByGUID, ManagerLogRemoteInstance.DefaultReturnHandler);
        }

        public Boolean LockRemoteInstance(Object owner, Guid idContextSecurity, AppDomain instance)
        {
            return InnerLockInstance(owner, idContextSecurity, instance, ManagerLogRemoteInstance.NameByAppDomain, ManagerLogRemoteInstance.DefaultReturnHandler);
        }

        public Boolean LockRemoteInstance(Object owner, Guid idContextSecurity, AssemblyName instance)
        {
            return InnerLockInstance(owner, idContextSecurity, instance, ManagerLogRemoteInstance.NameByAssemblyName, ManagerLogRemoteInstance.DefaultReturnHandler);
        }

        public Boolean LockRemoteInstance(Object owner, Guid idContextSecurity, Assembly instance)
        {
            return InnerLockInstance(owner, idContextSecurity, instance, ManagerLogRemoteInstance.NameByAssembly, ManagerLogRemoteInstance.DefaultReturnHandler);
        }

        /// <summary>
        /// Types are keyed by FullName, so two types with the same simple name in different
        /// namespaces get separate locks.
        /// </summary>
        public Boolean LockRemoteInstance(Object owner, Guid idContextSecurity, Type instance)
        {
            return InnerLockInstance(owner, idContextSecurity, instance, ManagerLogRemoteInstance.NameByTypeFullName, ManagerLogRemoteInstance.DefaultReturnHandler);
        }

        public Boolean LockRemoteInstance(Object owner, Guid idContextSecurity, string instance)
        {
            return InnerLockInstance(owner, idContextSecurity, instance, ManagerLogRemoteInstance.NameByString, ManagerLogRemoteInstance.DefaultReturnHandler);
        }

        #endregion LockRemoteInstance

        #region UnLockRemoteInstance

        /// <summary>
        /// The builder must produce the same key that was used when locking, or the call throws
        /// NoLockInstanceException.
        /// </summary>
        public void UnLockRemoteInstance<Instance>(Object owner, Instance instance, ITCGEventTypeSenderHandle<string, Instance> builderNameHandler)
        {
            if (builderNameHandler == null)
                throw new PRISATROArgumentException("builderNameHandler");

            InnerUnLock(owner, instance, builderNameHandler);
        }

        public void UnLockRemoteInstance(object owner, TypeOfgevent instance)
        {
            InnerUnLock(owner, instance, ManagerLogRemoteInstance.NameByGUID);
        }

        public void UnLockRemoteInstance(Object owner, AppDomain instance)
        {
            InnerUnLock(owner, instance, ManagerLogRemoteInstance.NameByAppDomain);
        }

        public void UnLockRemoteInstance(Object owner, AssemblyName instance)
        {
            InnerUnLock(owner, instance, ManagerLogRemoteInstance.NameByAssemblyName);
        }

        public void UnLockRemoteInstance(Object owner, Assembly instance)
        {
            InnerUnLock(owner, instance, ManagerLogRemoteInstance.NameByAssembly);
        }

        /// <summary>
        /// Uses NameByTypeFullName so it matches the key built by the Type lock overload.
        /// </summary>
        public void UnLockRemoteInstance(Object owner, Type instance)
        {
            InnerUnLock(owner, instance, ManagerLogRemoteInstance.NameByTypeFullName);
        }

        public void UnLockRemoteInstance(Object owner, string instance)
        {
            InnerUnLock(owner, instance, ManagerLogRemoteInstance.NameByString);
        }

        #endregion UnLockRemoteInstance

        #region IsLock

        /// <summary>
        /// Null builders are refused before the owner check and the table lookup.
        /// </summary>
        public Boolean IsLock<Instance>(Object owner, Instance instance, ITCGEventTypeSenderHandle<string, Instance> builderNameHandler)
        {
            if (builderNameHandler == null)
                throw new PRISATROArgumentException("builderNameHandler");

            return InnerIsLock(owner, instance, builderNameHandler);
        }

        public Boolean IsLock(object owner, TypeOfgevent instance)
        {
            return InnerIsLock(owner, instance, ManagerLogRemoteInstance.NameByGUID);
        }

        public Boolean IsLock(Object owner, AppDomain instance)
        {
            return InnerIsLock(owner, instance, ManagerLogRemoteInstance.NameByAppDomain);
        }

        public Boolean IsLock(Object owner, AssemblyName instance)
        {
            return InnerIsLock(owner, instance, ManagerLogRemoteInstance.NameByAssemblyName);
        }

        public Boolean IsLock(Object owner, Assembly instance)
        {
            return InnerIsLock(owner, instance, ManagerLogRemoteInstance.NameByAssembly);
        }

        public Boolean IsLock(Object owner, Type instance)
        {
            return InnerIsLock(owner, instance, ManagerLogRemoteInstance.NameByTypeFullName);
        }

        public Boolean IsLock(Object owner, string instance)
        {
            return InnerIsLock(owner, instance, ManagerLogRemoteInstance.NameByString);
        }

        #endregion IsLock

        #region UnLockAll

        /// <summary>
        /// Copies the values out before clearing, so the table is already empty while each lock is
        /// released; an exception from one UnLock stops the loop for the locks after it.
        /// </summary>
        private void InnerUnLockAll()
        {
            IITCLockAppDomain[] executs = locks.Values.CopyToArray<IITCLockAppDomain>();
            locks.Clear();

            foreach (IITCLockAppDomain exe in executs)
            {
                exe.UnLock();
                exe.Dispose();
            }
        }

        /// <summary>
        /// This is the owner-checked entry that takes SyncRoot; the dispose path calls
        /// InnerUnLockAll directly.
        /// </summary>
        public void UnLockAll(object owner)
        {
            CheckOwner(owner);
            lock (SyncRoot)
            {
                InnerUnLockAll();
            }
        }

        #endregion UnLockAll

        #endregion Public Methods

        #region IITCSyncClasse Members

        /// <summary>
        /// Exposes the table's own SyncRoot, so outside code that locks on it is serialized with
        /// this manager's operations.
        /// </summary>
        public object SyncRoot
        {
            get { return locks.SyncRoot; }
        }

        /// <summary>
        /// Reports true because lock, unlock, lock test and UnLockAll all run under SyncRoot.
        /// </summary>
        public bool IsSynchronized
        {
            get { return true; }
        }

        #endregion IITCSyncClasse Members

        #region IITCOwnerDispose Members

        /// <summary>
        /// Compares by reference with the stored owner, like CheckOwner, but returns a flag instead
        /// of throwing.
        /// </summary>
        public Boolean IsDisposable(object owner)
        {
            return this.owner == owner;
        }

        public ReferenceInstanceClassType ReferenceType
        {
            get { return ReferenceInstanceClassType.Owner; }
        }

        #endregion IITCOwnerDispose Members

        #region IITCInstance Members

        public bool IsReusable
        {
            get { return false; }
        }

        #endregion
    }

    #endregion PRISATROManagerLockRemoteInstance

    #region ManagerLockRemoteInstance
    /// <summary>
    /// Builds PRISATROLockAppDomain instances; the one-argument overload supplies a default
    /// security context.
    /// </summary>
    public static class LockAppDomain
    {
        /// <summary>Construit un IITCLockAppDomain</summary>
        public static IITCLockAppDomain NewLockAppDomain(String name, ContextSecurityLockAppDomain contextSecurity)
        {
            return new PRISATROLockAppDomain(name, contextSecurity);
        }

        /// <summary>Construit un IITCLockAppDomain</summary>
        public static IITCLockAppDomain NewLockAppDomain(String name)
        {
            return new PRISATROLockAppDomain(name, ContextSecurityLockAppDomain.NewDefaultContextSecurity());
        }
    }

    /// <summary>Usine de construction de IITCManagerLockRemoteInstance</summary>
    public static class ManagerLogRemoteInstance
    {
        /// <summary>Permet la construction d'un IITCManagerLockRemoteInstance</summary>
        public static IITCManagerLockRemoteInstance NewManager(Object owner)
        {
            // The owner passed here is the reference that every later call on the manager must
            // present.
            return new PRISATROManagerLockRemoteInstance(owner);
        }

        /// <summary>
        /// Used by the Boolean overloads to return whether the lock attempt succeeded.
        /// </summary>
        public static bool DefaultReturnHandler(IITCLockAppDomainResume resum)
        {
            return resum.IsLock;
        }

        /// <summary>
        /// Keys AppDomains by FriendlyName, so two domains with the same friendly name share one
        /// key.
        /// </summary>
        public static string NameByAppDomain(AppDomain appDomain)
        {
            if (appDomain == null)
                throw new PRISATROArgNullException("appDomain");
            return appDomain.FriendlyName;
        }

        /// <summary>
        /// Refuses blank names itself, so the caller's own blank check never receives a blank key
        /// from this builder.
        /// </summary>
        public static string NameByString(string name)
        {
            if(name.IsNullOrWhiteSpace())
                throw new PRISATROArgumentException("name not defined");
            return name;
        }

        /// <summary>
        /// Guid.ToString gives the default hyphenated 36-character form, so the same Guid always
        /// maps to the same non-blank key.
        /// </summary>
        public static string NameByGUID(Guid guid)
        {
            return guid.ToString();
        }

        /// <summary>
        /// Uses the simple Name, so different versions of one assembly share a key, while
        /// NameByAssembly uses FullName; an AssemblyName and an Assembly for the same library
        /// therefore give different keys.
        /// </summary>
        public static string NameByAssemblyName(AssemblyName assemblyName)
        {
            if (assemblyName == null)
                throw new PRISATROArgumentException("assemblyName");
            return assemblyName.Name;
        }

        public static string NameByAssembly(Assembly assembly)
        {
            if (assembly == null)
                throw new PRISATROArgumentException("assembly");
            return assembly.FullName;
        }

        /// <summary>
        /// Simple name only, so when this is passed to the generic overloads, types with the same
        /// name in different namespaces map to one key.
        /// </summary>
        public static string NameByTypeName(Type type)
        {
            if (type == null)
                throw new PRISATROArgumentException("type");
            return type.Name;
        }

        /// <summary>
        /// FullName is null for generic type parameters, and the caller's blank-key check then
        /// throws PRISATROArgumentException.
        /// </summary>
        public static string NameByTypeFullName(Type type)
        {
            if (type == null)
                throw new PRISATROArgumentException("type");
            return type.FullName;
        }
    }

    #endregion ManagerLockRemoteInstance
}
