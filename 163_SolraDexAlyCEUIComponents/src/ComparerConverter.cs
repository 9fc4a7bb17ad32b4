/*
 * Turns each EnhQueryComparer value into a localized description by looking up a message code
 * through FrameworkServices.MessageComposer. The static constructor builds a table of sixteen
 * codes once and asks the composer to cache their descriptions before any conversion can run.
 * ToString then uses a switch to pick the table slot for a comparer and fetches that slot's text.
 * The order of the array must match the switch, because each case reads a fixed position.
 */
using System;
using SolraDex.AlyCE.Query.Descriptors;
using SolraDex.AlyCE.Services;

// ReSharper disable once CheckNamespace
namespace SolraDex.AlyCE.UI.Components
{
    internal static class ComparerConverter
    {
        /// <summary>
        /// Index della descrizione nell'assembly languageDetails del value dell'enum
        /// </summary>
        private static readonly long?[] Indexes;

        /// <summary>
        /// The static constructor runs once, before the first use of the class, so the table and
        /// the cache request are in place for every ToString call.
        /// </summary>
        static ComparerConverter()
        {
            Indexes = new long?[] 
                {
                    58967,
                    22984,
                    36649,
                    37419,
                    67429,
                    67430,
                    15596,
                    39790,
                    33483,
                    82956,
                    56128,
                    82957,
                    14387,
                    39773,
                    32478,
                    40197
                };

            // All sixteen codes are handed over in one call, right after the table is built.
            FrameworkServices.MessageComposer.CacheDescriptionsFromCodes(Indexes);
        }


        /// <summary>
        /// For example, NotEqual selects slot 1, and the description stored for the code in that
        /// slot is returned.
        /// </summary>
        internal static string ToString(EnhQueryComparer comparer)
        {
            long? index;
            switch (comparer)
            {
                case EnhQueryComparer.Equal:
                    index = Indexes[0];
                    break;
                case EnhQueryComparer.NotEqual:
                    index = Indexes[1];
                    break;
                case EnhQueryComparer.GreaterThan:
                    index = Indexes[2];
                    break;
                case EnhQueryComparer.LessThan:
                    index = Indexes[3];
                    break;
                case EnhQueryComparer.GreaterThanOrEqual:
                    index = Indexes[4];
                    break;
                case EnhQueryComparer.LessThanOrEqual:
                    index = Indexes[5];
                    break;
                case EnhQueryComparer.Contains:
                    index = Indexes[6];
                    break;
                case EnhQueryComparer.NotContains:
                    index = Indexes[7];
                    break;
                case EnhQueryComparer.StartsWith:
                    index = Indexes[8];
                    break;
                case EnhQueryComparer.NotStartsWith:
                    index = Indexes[9];
                    break;
                case EnhQueryComparer.EndsWith:
                    index = Indexes[10];
                    break;
                case EnhQueryComparer.NotEndsWith:
                    index = Indexes[11];
                    break;
                case EnhQueryComparer.Between:
                    index = Indexes[12];
                    break;
                case EnhQueryComparer.NotBetween:
                    index = Indexes[13];
                    break;
                case EnhQueryComparer.In:
                    index = Indexes[14];
                    break;
                case EnhQueryComparer.NotIn:
                    index = Indexes[15];
                    break;

                // Any comparer value outside the sixteen handled cases throws instead of returning
                // an empty text.
                default:
                    throw new ArgumentOutOfRangeException("comparer", comparer, "comparer value unhandled");
            }

            // index cannot be null here, because every case that reaches this line assigns it from
            // a non-null table entry.
            return FrameworkServices.MessageComposer.GetDescriptionFromCode(index.Value);
        }
    }
}
