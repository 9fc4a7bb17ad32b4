using System;
using System.Reflection;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.RegisterClasse.Classes;

namespace Ox.Framework.Sys.PRISATROReflection
{
    #region PRISATROAbstractMemberInfo
    /// <summary>
    /// Wraps an PRISATROInstanceInfo built from the member and disposes it with this object.
    /// </summary>
    [Serializable]
    public abstract class PRISATROAbstractMemberInfo : PRISATROObject, IITCMemberInfo
    {
        private PRISATROInstanceInfo info;

        protected override void ExpliciteDispose()
        {
            try
            {
                info.Dispose();
                info = null;
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        protected PRISATROAbstractMemberInfo(MemberInfo _AboutType)
        {
            info = new PRISATROInstanceInfo(_AboutType);
        }

        #region Properties & Methods

        /// <summary>Donne la ou les informations de la classe</summary>
        public IITCInstanceInfo Informations
        {
            get { return info; }
        }

        #endregion
    }
    #endregion PRISATROAbstractMemberInfo

    #region PRISATROTypeInfo
    [Serializable]
    public sealed class PRISATROTypeInfo: PRISATROAbstractMemberInfo, IITCTypeInfo
    {
        /// <summary>
        /// Equality, hashing and comparison use only this identity, not the wrapped type reference.
        /// </summary>
        private PRISATROIdGuid<IITCTypeInfo> identif;

        public PRISATROTypeInfo(Type type)
            : base(type) 
        {
            // The type must yield a Guid identity, or construction fails here.
            identif = new PRISATROIdGuid<IITCTypeInfo>(type);
        }

        /// <summary>Le type associé à l'information</summary>
        public Type TypeOf { get { return (Type)Informations.AboutMember; } }

        /// <summary>Retourne le nom de la classe</summary>
        /// <returns>(String)Donnée string représentant l'information</returns>
        public override string ToString()
        {
            return Informations.AboutMember.Name;
        }

        public override Int32 GetHashCode()
        {
            return identif.GetHashCode();
        }

        public override Boolean Equals(object obj)
        {
            // Delegates to the identity, so equality with another PRISATROTypeInfo depends on how
            // PRISATROIdGuid compares against the other object.
            return identif.Equals(obj);
        }

        #region IEquatable<IITCTypeInfo> Members

        public bool Equals(IITCTypeInfo other)
        {
            return identif.Equals(other);
        }

        #endregion

        #region IComparable<IITCTypeInfo> Members

        public int CompareTo(IITCTypeInfo other)
        {
            return identif.CompareTo(other);
        }

        #endregion

        #region IITCGuidInstanceInfo

        public Guid Id
        {
            get { return identif.Id; }
        }
        #endregion

        #region IComparable Members

        public int CompareTo(object obj)
        {
            return identif.CompareTo(obj);
        }
        #endregion
    }
    #endregion PRISATROTypeInfo
}
