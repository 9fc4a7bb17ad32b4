/*
 * Mutable four-part version that orders versions by Major, then Minor, then Patch, then Build,
 * stopping at the first difference.
 */
using System;


namespace SolraDex.AlyCE.Common.Authentication {
    /// <summary>
    /// Versione attuale del database (vedi la table sy by Settings)
    /// </summary>
    public class VersionInfo : IVersionInfo, IComparable<IVersionInfo>, IComparable {
        public long Major { get; set; }
        public long Minor { get; set; }
        public long Patch { get; set; }
        public long Build { get; set; }

        public override string ToString() {
            return $"Major: {Major}, Minor: {Minor}, Patch: {Patch}, Build: {Build}";
        }

        public int CompareTo(IVersionInfo other) {
            if (this == other) {
                return 0;
            }
            if (other == null) {
                return 1;
            }
            var result = Major.CompareTo(other.Major);
            if (result != 0) {
                return result;
            }
            result = Minor.CompareTo(other.Minor);
            if (result != 0) {
                return result;
            }
            result = Patch.CompareTo(other.Patch);
            if (result != 0) {
                return result;
            }
            return Build.CompareTo(other.Build);
        }

        /// <summary>
        /// A null object returns 1, anything that is not an IVersionInfo throws ArgumentException,
        /// and everything else goes to the typed comparison.
        /// </summary>
        public int CompareTo(object obj) {
            if (obj == null) {
                return 1;
            }
            if (this == obj) {
                return 0;
            }
            if (!(obj is IVersionInfo)) {
                throw new ArgumentException("Object must be of type 'VersionInfo'");
            }
            return CompareTo((IVersionInfo)obj);
        }
    }
}
