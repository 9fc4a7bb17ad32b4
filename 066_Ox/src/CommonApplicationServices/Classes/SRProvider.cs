using System;
using System.Text;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;

namespace Ox.CommonApplicationServices.Classes
{
    /// <summary>
    /// Classe permettant de changer le parcours de la définition des libellés de l'ensemble des Enums
    /// Inter Connector sur l'utilisation des ressources
    /// </summary>
    internal class SRProvider : IITCProviderEnum
    {
        #region IITCProviderEnum Members

        /// <summary>
        /// Non-flag enums take their label from the resource named
        /// "&lt;EnumType&gt;_&lt;MemberName&gt;" in the current SR culture. Flag enums are
        /// formatted by EnumUtils instead.
        /// </summary>
        public string ConvertTo(Type in_TypeEnum, object in_Value)
        {
            //Si case <> Enum Flag
            if (!CollectionUtils.IsElementArray(StandardAttributeUtils.GetCustomAttributes<FlagsAttribute, Type>(in_TypeEnum, false)))
            {
                // Enum.GetName returns null for a value with no named member. The lookup key then
                // becomes "<EnumType>_".
                string _Valeur = System.Enum.GetName(in_TypeEnum, in_Value);
                return RessourceUtils.GetString(SR.ResourceManager, in_TypeEnum.Name + "_" + _Valeur, SR.Culture);
            }
            // sinon
            else
            {
                return EnumUtils.EnumToString(in_TypeEnum, in_Value, FormatStringEnum.G, true);
            }


        }

        public virtual bool IsValide(Type in_EnumType, object in_Value)
        {
            return EnumUtils.IsEnumDefinie(in_EnumType, in_Value);
        }
        #endregion
    }
}
