/*
 * Module helpers: a string replace that builds its replacement only when needed, and a comparer
 * that treats two activation-event messages as equal when action, priority, DittaCg18 and the
 * three text fields match, with text compared case-insensitively.
 */
using System;
using System.Collections.Generic;
using SolraDex.Alyante.FW_TabelleModulo;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    internal static class StringReplaceExtender
    {
        internal static string InternalReplace(this string str, string oldValue, Func<string> newValue)
        {
            if (newValue == null)
            {
                // Checked before the search, so a null delegate fails even when oldValue is
                // absent.
                throw new ArgumentNullException("newValue");
            }
            // With no match the delegate is never invoked, so its cost or side effects are
            // skipped.
            if (!str.Contains(oldValue))
            {
                return str;
            }
            return str.Replace(oldValue, newValue());
        }
    }

    internal class RealTimeMessagesEqualityComparer : EqualityComparer<MessaggioAttivazioneEventoGestionaleFW>
    {
        public override bool Equals(MessaggioAttivazioneEventoGestionaleFW x, MessaggioAttivazioneEventoGestionaleFW y)
        {
            if (x == null && y == null)
                return true;

            if (x == null || y == null)
                return false;

            return x.IndAzione == y.IndAzione &&
                   x.IndPrior == y.IndPrior &&
                   x.DittaCg18 == y.DittaCg18 &&
                   string.Equals(x.Oggetto, y.Oggetto, StringComparison.InvariantCultureIgnoreCase) &&
                   string.Equals(x.Msgdest, y.Msgdest, StringComparison.InvariantCultureIgnoreCase) &&
                   string.Equals(x.Intestaz, y.Intestaz, StringComparison.InvariantCultureIgnoreCase);
        }

        /// <summary>
        /// Hashes only the three text fields, using the same case-insensitive comparer as Equals,
        /// so equal messages always get equal hashes; the fields left out only make collisions more
        /// likely.
        /// </summary>
        public override int GetHashCode(MessaggioAttivazioneEventoGestionaleFW obj)
        {
            if (obj == null)
                return 0;

            StringComparer comparer = StringComparer.InvariantCultureIgnoreCase;
            unchecked
            {
                // Start at 17 and multiply by 31 per field; unchecked lets the arithmetic wrap
                // instead of throwing under checked builds.
                int hash = 17;
                hash = hash * 31 + (obj.Oggetto == null ? 0 : comparer.GetHashCode(obj.Oggetto));
                hash = hash * 31 + (obj.Msgdest == null ? 0 : comparer.GetHashCode(obj.Msgdest));
                hash = hash * 31 + (obj.Intestaz == null ? 0 : comparer.GetHashCode(obj.Intestaz));
                return hash;
            }
        }
    }
}
