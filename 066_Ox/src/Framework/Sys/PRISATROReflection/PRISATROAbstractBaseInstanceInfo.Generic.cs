#region Using Directives

using System;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Utils;
using System.Reflection;

#endregion

namespace Ox.Framework.Sys.PRISATROReflection
{
    #region PRISATROGuidMethodBase
    /// <summary>
    /// Guid identity taken from a method. It is never persistent.
    /// </summary>
    public class PRISATROGuidMethodBase<IT> : PRISATROAbstractGuidInstanceInfo<IT>
        where IT : IITCGuidInstanceInfo<IT>
    {
        public PRISATROGuidMethodBase(MethodBase _AboutMethod)
            : base(_AboutMethod)
        {
        }

        #region abstract overrides

        /// <summary>Permet de connaitre la persistance de l'instance</summary>
        public override Boolean IsPersistant
        {
            get
            {
                return false;
            }
        }
        #endregion
    }
    #endregion PRISATROGuidMethodBase

    #region PRISATROAbstractGuidInstanceInfo

    /// <summary>Classe de type GUID gérant les informations relatives aux propriétés d'une instance runtime</summary>
    /// <remarks>
    /// Cette classe sera utilisée en tant qu'héritage minimal pour définir les informations de méhtodes, d'évènements, de propriétés...
    /// </remarks>
    [Serializable]
    public abstract class PRISATROAbstractGuidInstanceInfo<IT> : PRISATROAbstractUnicInstanceInfo<Guid, IT>
        , IITCGuidInstanceInfo<IT>
        where IT : IITCGuidInstanceInfo<IT>
    {
        #region PRISATROAbstractUnicInstanceInfo members

        /// <summary>
        /// Construction d'une nouvelle instance IITCIdentifInstance
        /// </summary>
        /// <param name="member">Membre à partir duquel on va construire l'identifiant</param>
        /// <returns>L'intance prisatroIdentifInstance nouvellement créée</returns>
        protected override IITCIdInstance<Guid, IT> NewPRISATROIdentifInstance(MemberInfo member)
        {
            // The member must carry a Guid; Guid.Empty is treated as "not defined" and rejected,
            // so members without one cannot be wrapped.
            if (member == null)
                throw new PRISATROArgNullException("type");
            Guid name = member.GetGuid(Guid.Empty);
            if (name == Guid.Empty)
                throw new PRISATROUnicInstanceInfoException(member.Name + ": Guid not defined!");

            // Equality, hashing and ordering of the info all follow this Guid.
            return new PRISATROIdGuid<IT>(name);
        }
        #endregion

        #region constructors
        protected PRISATROAbstractGuidInstanceInfo(String name, String caption, String description)
            : base(name, caption, description)
        {
        }
        protected PRISATROAbstractGuidInstanceInfo()
        {
        }

        protected PRISATROAbstractGuidInstanceInfo(MemberInfo _AboutMember)
            : base(_AboutMember)
        {
        }

        #endregion constructors
    }
    #endregion PRISATROAbstractGuidInstanceInfo
}
