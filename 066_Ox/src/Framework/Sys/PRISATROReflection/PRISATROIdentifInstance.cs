// Written from the callers in this part (the original file is missing): identities of the
// framework instances (by Guid, by string or by any comparable key) and their contracts.
using System;
using System.Reflection;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.PRISATROReflection
{
    /// <summary>An instance known by an identifier, equal and ordered by it.</summary>
    public interface IITCIdInstance<T, IT> : IITCObject, IEquatable<IT>, IComparable<IT>, IComparable
    {
        T Id { get; }
    }

    public interface IITCInstanceInfo : IITCObject
    {
        MemberInfo AboutMember { get; }
        string Name { get; }
        string Description { get; }
        string Caption { get; }
    }

    public interface IITCMemberInfo : IITCObject
    {
        IITCInstanceInfo Informations { get; }
    }

    public interface IITCTypeInfo : IITCMemberInfo, IEquatable<IITCTypeInfo>, IComparable<IITCTypeInfo>, IComparable
    {
        Guid Id { get; }
        Type TypeOf { get; }
    }

    public interface IITCUnicInstanceInfo<T, IT> : IITCInstanceInfo, IEquatable<IT>, IComparable<IT>, IComparable
    {
        T Id { get; }
        bool IsPersistant { get; }
    }

    public interface IITCGuidInstanceInfo<IT> : IITCUnicInstanceInfo<Guid, IT>
    {
    }

    /// <summary>
    /// Base of the identified instances: the id is set once, then equality, ordering, hash and
    /// text follow it. Other types than the id and the instance contract may be supported by the
    /// Extend* members.
    /// </summary>
    [Serializable]
    public abstract class AbstractIdentifInstance<T, IT> : PRISATROObject, IITCIdInstance<T, IT>
    {
        private T id;
        private bool isIdDefined;

        protected AbstractIdentifInstance()
        {
        }

        protected AbstractIdentifInstance(T id)
        {
            SetId(id);
        }

        public T Id
        {
            get { return id; }
        }

        public bool IsIdDefined
        {
            get { return isIdDefined; }
        }

        /// <summary>Whether the id may be set again once defined.</summary>
        protected virtual bool CanChangeId
        {
            get { return false; }
        }

        protected void SetId(T value)
        {
            if (isIdDefined && !CanChangeId)
                throw new PRISATROSetIdentifInstanceException("Id already defined: " + Convert.ToString(id));
            id = value;
            isIdDefined = true;
        }

        /// <summary>Releases the id when it is disposable; called when the instance is disposed.</summary>
        protected virtual void DoExpliciteDispose(ref T id)
        {
            IDisposable disposable = id as IDisposable;
            if (disposable != null)
                disposable.Dispose();
            id = default(T);
        }

        protected override void ExpliciteDispose()
        {
            try
            {
                DoExpliciteDispose(ref id);
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        /// <summary>Whether an object other than an id or an instance may be compared (none by default).</summary>
        protected virtual bool ExtendSupportedType(object obj)
        {
            return false;
        }

        protected virtual int ExtendCompareTo(object obj)
        {
            throw new PRISATROArgumentException("Type not supported: " + obj.GetType().FullName);
        }

        protected virtual bool ExtendEquals(object obj)
        {
            return false;
        }

        protected abstract int DoGetHashCode();
        protected abstract string DoToString();
        protected abstract bool DoEquals(T other);
        protected abstract int DoCompareTo(T other);

        private static bool TryGetId(object obj, out T value)
        {
            if (obj is T)
            {
                value = (T)obj;
                return true;
            }
            IITCIdInstance<T, IT> instance = obj as IITCIdInstance<T, IT>;
            if (instance != null)
            {
                value = instance.Id;
                return true;
            }
            IITCUnicInstanceInfo<T, IT> info = obj as IITCUnicInstanceInfo<T, IT>;
            if (info != null)
            {
                value = info.Id;
                return true;
            }
            value = default(T);
            return false;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            if (ReferenceEquals(obj, this))
                return true;
            T other;
            if (TryGetId(obj, out other))
                return DoEquals(other);
            if (ExtendSupportedType(obj))
                return ExtendEquals(obj);
            return false;
        }

        public bool Equals(IT other)
        {
            return Equals((object)other);
        }

        public int CompareTo(object obj)
        {
            if (obj == null)
                return 1;
            T other;
            if (TryGetId(obj, out other))
                return DoCompareTo(other);
            if (ExtendSupportedType(obj))
                return ExtendCompareTo(obj);
            throw new PRISATROArgumentException("Type not supported: " + obj.GetType().FullName);
        }

        public int CompareTo(IT other)
        {
            return CompareTo((object)other);
        }

        public override int GetHashCode()
        {
            return DoGetHashCode();
        }

        public override string ToString()
        {
            return DoToString();
        }
    }

    /// <summary>An identified instance whose ids are compared by the given comparer.</summary>
    [Serializable]
    public abstract class PRISATROIdentifInstanceComparer<T, IT> : AbstractIdentifInstance<T, IT>
    {
        private readonly IITCObjectComparer<T> comparer;
        private readonly bool canChangeId;

        protected PRISATROIdentifInstanceComparer(IITCObjectComparer<T> comparer, bool canChangeId)
        {
            if (comparer == null)
                throw new PRISATROArgNullException("comparer");
            this.comparer = comparer;
            this.canChangeId = canChangeId;
        }

        protected PRISATROIdentifInstanceComparer(T id, IITCObjectComparer<T> comparer, bool canChangeId)
            : this(comparer, canChangeId)
        {
            SetId(id);
        }

        protected override bool CanChangeId
        {
            get { return canChangeId; }
        }

        public IITCObjectComparer<T> Comparer
        {
            get { return comparer; }
        }

        protected override bool ExtendSupportedType(object obj)
        {
            return false;
        }

        protected override int ExtendCompareTo(object obj)
        {
            throw new PRISATROArgumentException("Type not supported: " + obj.GetType().FullName);
        }

        protected override bool ExtendEquals(object obj)
        {
            return false;
        }

        protected override int DoGetHashCode()
        {
            return Id == null ? 0 : comparer.GetHashCode(Id);
        }

        protected override string DoToString()
        {
            return Convert.ToString(Id);
        }

        protected override bool DoEquals(T other)
        {
            return comparer.Equals(Id, other);
        }

        protected override int DoCompareTo(T other)
        {
            return comparer.Compare(Id, other);
        }
    }

    /// <summary>An instance identified by a string, compared as the comparer type says.</summary>
    [Serializable]
    public abstract class PRISATROStringIdInstanceComparer<IT> : PRISATROIdentifInstanceComparer<string, IT>
    {
        protected PRISATROStringIdInstanceComparer(StringIdComparerType comparerType)
            : base(StringComparerCached.GetStringComparer(comparerType), false)
        {
        }

        protected PRISATROStringIdInstanceComparer(string id, StringIdComparerType comparerType)
            : base(id, StringComparerCached.GetStringComparer(comparerType), false)
        {
        }
    }

    /// <summary>An identity by Guid, taken as given or from the GuidAttribute of a member.</summary>
    [Serializable]
    public sealed class PRISATROIdGuid<IT> : AbstractIdentifInstance<Guid, IT>
    {
        public PRISATROIdGuid(Guid id)
            : base(id)
        {
        }

        public PRISATROIdGuid(MemberInfo member)
        {
            if (member == null)
                throw new PRISATROArgNullException("member");
            Guid guid = StandardAttributeUtils.GetGuid(member);
            if (guid == Guid.Empty)
                throw new PRISATROUnicInstanceInfoException(member.Name + ": Guid not defined!");
            SetId(guid);
        }

        protected override bool ExtendSupportedType(object obj)
        {
            return obj is string;
        }

        protected override int ExtendCompareTo(object obj)
        {
            return Id.CompareTo(new Guid((string)obj));
        }

        protected override bool ExtendEquals(object obj)
        {
            return Id.Equals(new Guid((string)obj));
        }

        protected override int DoGetHashCode()
        {
            return Id.GetHashCode();
        }

        protected override string DoToString()
        {
            return Id.ToString();
        }

        protected override bool DoEquals(Guid other)
        {
            return Id.Equals(other);
        }

        protected override int DoCompareTo(Guid other)
        {
            return Id.CompareTo(other);
        }
    }
}

namespace Ox.Framework.Sys.PRISATROReflection
{
    /// <summary>An instance identified by a Guid.</summary>
    public interface IITCIdGuid<IT> : IITCIdInstance<Guid, IT>
    {
    }

    /// <summary>An instance identified by the GuidAttribute of its class.</summary>
    [Serializable]
    public abstract class AbstractIdGuid<IT> : AbstractIdentifInstance<Guid, IT>, IITCIdGuid<IT>
    {
        protected AbstractIdGuid()
        {
            Guid guid = Ox.Framework.Sys.Utils.StandardAttributeUtils.GetGuid(GetType());
            if (guid == Guid.Empty)
                throw new PRISATROUnicInstanceInfoException(GetType().FullName + ": Guid not defined!");
            SetId(guid);
        }

        protected override bool ExtendSupportedType(object obj)
        {
            return false;
        }

        protected override int ExtendCompareTo(object obj)
        {
            throw new PRISATROArgumentException("Type not supported: " + obj.GetType().FullName);
        }

        protected override bool ExtendEquals(object obj)
        {
            return false;
        }

        protected override int DoGetHashCode()
        {
            return Id.GetHashCode();
        }

        protected override string DoToString()
        {
            return Id.ToString();
        }

        protected override bool DoEquals(Guid other)
        {
            return Id.Equals(other);
        }

        protected override int DoCompareTo(Guid other)
        {
            return Id.CompareTo(other);
        }
    }
}
