/*
 * Tracks whether an owner has locked one object instance and ties that lock to the owner's
 * lifetime. The constructor subscribes to the owner's Disposed event. Lock and UnLock accept calls
 * only from that same owner reference, and they change state by setting or clearing the stored
 * instance. If the owner is disposed, or this object is explicitly disposed, while an instance is
 * still held, a LockInstanceException is raised. SyncRoot is created lazily without taking a lock.
 */
using System;
using System.Security.Permissions;

using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Exceptions;

namespace Ox.Framework.Sys
{
  [Serializable]
  public abstract class PRISATROAbstractLockInstance:PRISATROObject,  IITCLockInstance
  {
    [NonSerialized]
    private object syncRoot;

    [NonSerialized]
    private IITCObject instance;

    /// <summary>
    /// Held by reference and compared by identity in Lock and UnLock. Unlike the instance and the
    /// sync root, it is not marked NonSerialized.
    /// </summary>
    private readonly IITCDisposable owner;

    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    protected override void  ExpliciteDispose()
    {
        try
        {
          // Unsubscribing first stops the owner's later disposal from calling back into this
          // object; base disposal still runs if the check below throws.
          owner.Disposed -= new EventHandler(owner_Disposed);
            
          if (IsLock)
            throw new LockInstanceException("Instance is locked, owner disposed : " + owner.GetType().FullName);
        }
        finally
        {
          base.ExpliciteDispose();
        }
      
    }

    /// <summary>
    /// pour permettre le partage on ne peut creer cet objet que apertir du parent avec se rights;
    /// </summary>
    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    protected PRISATROAbstractLockInstance(IITCDisposable owner)
    {
      this.owner = owner;
      this.owner.Disposed += new EventHandler(owner_Disposed);
    }

    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    private void owner_Disposed(object sender, EventArgs e)
    {
      if (IsLock)
        throw new LockInstanceException("Instance is locked, owner disposed : " + owner.GetType().FullName);
    }

    #region IITCLockInstance Membres


    public bool IsLock
    {
      get { return instance!=null; }
    }

    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    public virtual void Lock(IITCDisposable owner, IITCObject instance)
    {

      if (IsLock)
        throw new LockInstanceException("Is Already locked : " + instance.GetType().FullName);


      if (instance == null)
        throw new PRISATROArgNullException("instance");

      // Casting both sides to object forces a reference comparison, so an owner that is equal but
      // is a different object is refused.
      if ((object)this.owner!=(object)owner)
        throw new SecurityLockInstanceException("This instance does not belong to this parent " + instance.GetType().FullName);

      this.instance = instance;
    }

    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    public virtual void UnLock(IITCDisposable owner, IITCObject instance)
    {

      if (!IsLock)
        throw new LockInstanceException("Is not locked : " + instance.GetType().FullName);


      if (instance == null)
        throw new PRISATROArgNullException("instance");

      if ((object)this.owner != (object)owner)
        throw new SecurityLockInstanceException("This instance does not belong to this parent " + instance.GetType().FullName);

      this.instance = null;
    }

    #endregion

    #region IOxSyncClasse Membres

    public object SyncRoot
    {
      get
      {
        if (syncRoot == null)
          System.Threading.Interlocked.CompareExchange(ref syncRoot, new object(), null);
        return syncRoot;
      }
    }

    public virtual bool IsSynchronized
    {
      get { return false; }
    }

    #endregion


  }

  [Serializable]
  public sealed class PRISATROLockInstance:PRISATROAbstractLockInstance
  {
    public PRISATROLockInstance(IITCDisposable owner):base(owner)
    { }
  }
}
