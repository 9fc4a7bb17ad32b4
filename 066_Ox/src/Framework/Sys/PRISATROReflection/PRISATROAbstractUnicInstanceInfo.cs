using System;

using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Interfaces;
using System.Reflection;

namespace Ox.Framework.Sys.PRISATROReflection
{
    #region PRISATROAbstractUnicInstanceInfo

    /// <summary>Classe générique minimum permettant de définir les informations des instances runtimes</summary>
    /// <remarks>
    /// Cette classe sera utilisée via génération pour fournir des informations sur des classes du framework runtime. 
    /// Elle servira aussi de base pour effectuer des générations SQL sur des SGBD supportés par le runtime.
    /// Elle pourra ainsi grandement participer aux générations de code automatisées grace à l'utilisation d'attributs spécialisés.
    /// </remarks>
    [Serializable]
    public abstract class PRISATROAbstractUnicInstanceInfo<T, IT>
        : PRISATROInstanceInfo
        , IITCUnicInstanceInfo<T, IT>
        where IT : IITCUnicInstanceInfo<T, IT>
    {
        private IITCIdInstance<T, IT> identif;

        /// <summary>
        /// The identity is disposed before the base. After disposal, Id, Equals and GetHashCode
        /// throw.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            try
            {
                identif.Dispose();
                identif = null;
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        /// <summary>
        /// Construction d'une nouvelle instance IITCIdentifInstance
        /// </summary>
        /// <param name="member">Membre à partir duquel on va construire l'identifiant</param>
        /// <returns>L'intance prisatroIdentifInstance nouvellement créée</returns>
        protected abstract IITCIdInstance<T, IT> NewPRISATROIdentifInstance(MemberInfo member);

        /// <summary>Permet de connaitre la persistance de l'instance</summary>
        public abstract Boolean IsPersistant { get; }

        #region IITCGuidInstanceInfo<IT> Members

        /// <summary>
        /// Indice unique
        /// </summary>
        public T Id { get { return identif.Id; } }

        #endregion

        #region constructors
        protected PRISATROAbstractUnicInstanceInfo(String name, String caption, String description)
            : base(name, caption, description)
        {
            // With no member given, the identity comes from the runtime type, so every instance of
            // one class gets the same Id.
            identif = NewPRISATROIdentifInstance(GetType());
        }
        protected PRISATROAbstractUnicInstanceInfo()
        {
            identif = NewPRISATROIdentifInstance(GetType());
            
        }

        protected PRISATROAbstractUnicInstanceInfo(MemberInfo _AboutMember)
            : base(_AboutMember)
        {
            // The identity comes from the described member, not from this wrapper's type.
            identif = NewPRISATROIdentifInstance(_AboutMember);
        }
        #endregion constructors

        #region Equality & comparing

        /// <summary>
        /// Sealed, so subclasses cannot change equality away from the identity; it must stay
        /// consistent with GetHashCode.
        /// </summary>
        public sealed override Boolean Equals(object obj)
        {
            return identif.Equals(obj);
        }

        /// <summary>
        /// Renvoi le Hash Based Key en utilisant l'object sytème.
        /// </summary>
        /// <returns>Un nombre représentant la clef</returns>
        public sealed override Int32 GetHashCode()
        {
            return identif.GetHashCode();
        }
        #endregion Equality & comparing

        #region IEquatable<IT> Members

        public Boolean Equals(IT other)
        {
            return identif.Equals(other);
        }
        #endregion

        #region IComparable Members

        public Int32 CompareTo(object obj)
        {
            return identif.CompareTo(obj);
        }

        #endregion

        #region IComparable<IT> Members

        public Int32 CompareTo(IT other)
        {
            return identif.CompareTo(other);
        }
        #endregion
    }

    #endregion
}
