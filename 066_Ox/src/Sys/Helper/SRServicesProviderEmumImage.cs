/*
 * Turns enum values into display text: plain enums become resource-string lookups, flags enums are
 * formatted by the shared enum utility, and validity checks go to that same utility.
 */
using System;
using System.Text;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.Ressources;
using Ox.Sys.JalsaLio.Ressources;

namespace Ox.Sys.Helper
{
    class SRServicesProviderEmumImage : IITCProviderEnum
    {
        #region IITCProviderEnum Members

        public string ConvertTo(Type in_TypeEnum, object in_Value)
        {

            // Branch taken when the FlagsAttribute lookup on the type yields no element.
            if (!CollectionUtils.IsElementArray(StandardAttributeUtils.GetCustomAttributes<FlagsAttribute, Type>(in_TypeEnum, false)))
            {
                // Enum.GetName gives null for an undefined value, which leaves the key as the type
                // name plus "_".
                String nameEnum = Enum.GetName(in_TypeEnum, in_Value);
                // The key is the type name, an underscore and the member name; for example,
                // EnumImageHeader.Png looks up "EnumImageHeader_Png" in the SR resources for
                // SR.Culture.
                return RessourceUtils.GetString(Ox.Sys.JalsaLio.Ressources.SR.ResourceManager, in_TypeEnum.Name + "_" + nameEnum, Ox.Sys.JalsaLio.Ressources.SR.Culture);
            }
            else
                return EnumUtils.EnumToString(in_TypeEnum, in_Value, FormatStringEnum.G, true);
        }

        public virtual bool IsValide(Type in_EnumType, object in_Value)
        {
            return EnumUtils.IsEnumDefinie(in_EnumType, in_Value);
        }

        #endregion
    }
}
