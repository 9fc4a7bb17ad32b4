using System;


namespace SolraDex.AlyCE.Common.Authentication {
    /// <summary>
    /// Each member maps to the licence column named in its summary.
    /// </summary>
    public interface ILicenseInfo {
        /// <summary>
        /// TAB_LI_ID
        /// </summary>
        long CodLicenza { get; }

        /// <summary>
        /// TAB_LI_NUM
        /// </summary>
        string NumLicenza { get; }

        /// <summary>
        /// TAB_AA_ID
        /// </summary>
        string KeyAttivazione { get; }

        /// <summary>
        /// TAB_LI_TIM
        /// </summary>
        DateTime DataRilascio { get; }

        /// <summary>
        /// TAB_LI_PIVA
        /// </summary>
        string PartitaIvaCliente { get; }

        /// <summary>
        /// TAB_LI_VERSPIVA
        /// </summary>
        string PartitaIvaRivenditore { get; }

        /// <summary>
        /// TAB_LI_VERS
        /// </summary>
        int LicenzaDemo { get; }

        /// <summary>
        /// TAB_LI_DELTA
        /// </summary>
        int NumeroPostazioni { get; }

        /// <summary>
        /// TAB_LI_JUMP
        /// </summary>
        int Quantita { get; }

        /// <summary>
        /// Validity is decided by the implementation, not by the fields above.
        /// </summary>
        bool IsValid { get; }
    }

    public interface ILicenseVerifier {
        /// <summary>
        /// Returns a licence info object; what that object holds for an invalid licence is left to
        /// the implementation.
        /// </summary>
        ILicenseInfo ValidateLicense(ILicenseInfo licenseInfo);
    }
}
