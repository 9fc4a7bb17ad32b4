using System;

namespace SolraDex.AlyCE.EdmxGenerator
{
    /// <summary>
    /// Multiplicity of an association end. The metadata names ("1", "01", "*") and the EDMX names
    /// ("1", "0..1", "*") stand for the same three values.
    /// </summary>
    public enum MultiplicityTypeEnum
    {
        One = 0,
        OneMulti = One,
        ZeroOrOne = 1,
        OneZeroMulti = ZeroOrOne,
        Many = 2,
        ZeroOrMany = Many,
        MultiMulti = Many
    }

    public static class MultiplicityTypeEnumExtension
    {
        /// <summary>
        /// True for "1" and "0..1".
        /// </summary>
        public static bool IsSingleMultiplicity(this MultiplicityTypeEnum multiplicity)
        {
            return multiplicity != MultiplicityTypeEnum.Many;
        }

        internal static string ToEdmx(this MultiplicityTypeEnum multiplicity)
        {
            switch (multiplicity)
            {
                case MultiplicityTypeEnum.One:
                    return "1";
                case MultiplicityTypeEnum.ZeroOrOne:
                    return "0..1";
                default:
                    return "*";
            }
        }
    }

    public enum StoreGeneratedPatternEnum
    {
        None,
        Identity,
        Computed
    }

    public enum ConcurrencyModeEnum
    {
        None,
        Fixed
    }

    /// <summary>
    /// The concurrency modes by their short name.
    /// </summary>
    public static class ConcurrencyMode
    {
        public const ConcurrencyModeEnum None = ConcurrencyModeEnum.None;
        public const ConcurrencyModeEnum Fixed = ConcurrencyModeEnum.Fixed;
    }

    public enum DeleteActionEnum
    {
        None,
        Cascade
    }

    public enum CodeGenerationStrategy
    {
        Default,
        None
    }

    public enum MetadataArtifactProcessing
    {
        EmbedInOutputAssembly,
        CopyToOutputDirectory
    }

    /// <summary>
    /// The Entity Framework version the file is written for.
    /// </summary>
    public enum EntityFrameworkVersion
    {
        /// <summary>Entity Framework 4: EDMX 2.0.</summary>
        Version4
    }
}
