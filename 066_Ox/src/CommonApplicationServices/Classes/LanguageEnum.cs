/*
 * Two-letter language codes with fixed values 0 through 6.
 */
using System;
using Ox.Framework.Sys.Utils;
using Ox.Sys.SRProvider;

namespace Ox.CommonApplicationServices.Classes
{

    [Serializable]
    [EnumProviderLibelle(typeof(SRProvider))]
    public enum LanguageEnum
    {
        /// <summary>
        /// Being 0, fr is the default value of this enum.
        /// </summary>
        fr = 0,
        en = 1,
        it = 2,
        es = 3,
        nl = 4,
        de = 5,
        ca = 6
    }
}
