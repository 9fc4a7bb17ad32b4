/*
 * Comparison delegates returning an int, plus two flag enums: one for how string ids compare and
 * one for which version parts are significant.
 */
using System;

namespace Ox.Framework.Sys
{
    using System;

    //DELEGATE Ox.Framework.Sys.PRISATROComparerHandler;
    public delegate int PRISATROComparerHandler(object x, object y);
    public delegate int PRISATROComparerHandler<T>(T x, T y);


	//ENUM Ox.Framework.Sys.StringIdComparerType;
    [Serializable()]
    [Flags()]
    /// <summary>
    /// Type de comparaison entre matérielle.
    /// </summary>
    public enum StringIdComparerType
    {
        InvariantCulture = 0x0001, CaseInsensitive = 0x0002,
        /// <summary>
        /// Adding distinct bits equals OR-ing them, so All is 3, both flags set.
        /// </summary>
        All = StringIdComparerType.CaseInsensitive + StringIdComparerType.InvariantCulture
    }

    /// <summary>
    /// Significance des versions.
    /// </summary>
    [Serializable()]
    [Flags()]
    public enum SignificantVersion
    {
        Major = 1, Minor = 1 << 1, Build = 1 << 2, Revision = 1 << 3,
        All = 0xFF,
        /// <summary>
        /// Default is 1 + 2 = 3, Major and Minor; MajorMinorBuild below is 7, and All, 0xFF, also
        /// sets unnamed bits.
        /// </summary>
        Default = SignificantVersion.Major + SignificantVersion.Minor,
        MajorMinorBuild = SignificantVersion.Major + SignificantVersion.Minor + SignificantVersion.Build
    }
}
