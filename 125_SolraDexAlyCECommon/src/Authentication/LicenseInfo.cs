/*
 * Holds one license record and checks that its required fields are filled. It can also print the
 * record and compare two records. IsWellFormed needs a positive CodLicenza, a DataRilascio later
 * than the SQL Server minimum date, and four non-empty strings. Equality and hashing use only
 * CodLicenza, NumLicenza and KeyAttivazione, so records that differ only in other fields count as
 * equal.
 */
using System;
using System.Data.SqlTypes;

namespace SolraDex.AlyCE.Common.Authentication
{
    public class LicenseInfo : ILicenseInfo
    {
        public LicenseInfo(long codLicenza)
        {
            CodLicenza = codLicenza;
        }

        public long CodLicenza { get; set; }

        public string NumLicenza { get; set; }

        public string KeyAttivazione { get; set; }

        public DateTime DataRilascio { get; set; }

        public string PartitaIvaRivenditore { get; set; }

        public string PartitaIvaCliente { get; set; }

        public int LicenzaDemo { get; set; }

        public int NumeroPostazioni { get; set; }

        public int Quantita { get; set; }

        public bool IsValid { get; set; }

        public bool IsWellFormed
        {
            get
            {
                // DataRilascio must be strictly later than SqlDateTime.MinValue, so an unset
                // property left at DateTime.MinValue fails; LicenzaDemo, NumeroPostazioni,
                // Quantita and IsValid play no part in the check.
                return CodLicenza > 0 && DataRilascio > SqlDateTime.MinValue.Value && !string.IsNullOrEmpty(NumLicenza) &&
                       !string.IsNullOrEmpty(KeyAttivazione) && !string.IsNullOrEmpty(PartitaIvaRivenditore) &&
                       !string.IsNullOrEmpty(PartitaIvaCliente);
            }
        }        

        public override string ToString()
        {
            // Shows only the identifying and party fields; the counts, the demo flag and IsValid
            // are left out.
            return string.Format("CodLicenza: {0}, NumLicenza: {1}, KeyAttivazione: {2}, DataRilascio: {3}, PartitaIvaRivenditore: {4}, PartitaIvaCliente: {5}", CodLicenza, NumLicenza, KeyAttivazione, DataRilascio, PartitaIvaRivenditore, PartitaIvaCliente);
        }

        #region Equals

        protected bool Equals(LicenseInfo other)
        {
            // Strings are compared ordinally, and two nulls count as equal; these are the same
            // three fields GetHashCode uses, which keeps equal objects at equal hashes.
            return CodLicenza == other.CodLicenza && string.Equals(NumLicenza, other.NumLicenza) && string.Equals(KeyAttivazione, other.KeyAttivazione);
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj))
            {
                return false;
            }
            if (ReferenceEquals(this, obj))
            {
                return true;
            }
            // Requires an exact runtime type match, so a subclass instance is never equal to a
            // plain LicenseInfo with the same three fields.
            if (obj.GetType() != GetType())
            {
                return false;
            }
            return Equals((LicenseInfo)obj);
        }

        public override int GetHashCode()
        {
            unchecked
            {
                int hashCode = CodLicenza.GetHashCode();
                // Multiplying by 397 before the XOR makes the result depend on field order;
                // unchecked lets the product wrap instead of throwing, and a null string adds 0.
                hashCode = (hashCode * 397) ^ (NumLicenza != null ? NumLicenza.GetHashCode() : 0);
                hashCode = (hashCode * 397) ^ (KeyAttivazione != null ? KeyAttivazione.GetHashCode() : 0);
                return hashCode;
            }
        }

        #endregion
    }
}
