/*
 * Converts a metadata Modifier value to the AccessModifier used for generated code, one to one.
 * Any value outside the five handled cases, such as an integer cast to Modifier, throws instead of
 * falling back to Public.
 */
using System;
using System.ComponentModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Extension.Metadata
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    internal static class ModifierExtension
    {
        public static AccessModifier ToAccessModifier(this Modifier modifier)
        {
            // Every case that returns assigns res, so this initial Public is never what gets
            // returned.
            var res = AccessModifier.Public;
            switch (modifier)
            {
                case Modifier.Protected:
                    res = AccessModifier.Protected;
                    break;
                case Modifier.Internal:
                    res = AccessModifier.Internal;
                    break;
                case Modifier.ProtectedInternal:
                    res = AccessModifier.ProtectedInternal;
                    break;
                case Modifier.Private:
                    res = AccessModifier.Private;
                    break;
                case Modifier.Public:
                    res = AccessModifier.Public;
                    break;
                default:
                    throw new ArgumentOutOfRangeException("modifier");
            }

            return res;
        }
    }
}
