using System;

namespace Ox.Sys.Network
{
    /// <summary>
    /// Liste les codes de statuses
    /// </summary>
    public static class StatusCodeHelper
    {
        /// <summary>
        /// Code du status operation correcte
        /// </summary>
        public const Int32 OK = 200;

        /// <summary>
        /// Code du status opération en erreur.
        /// </summary>
        public const Int32 Error = 500;

        /// <summary>
        /// Code du status opération en avertissement.
        /// </summary>
        public const Int32 Warning = 300;

        /// <summary>
        /// Code du status operation systeme indispo.
        /// </summary>
        public const Int32 Maintenance = 600;

        /// <summary>
        /// Code du status autorisé.
        /// </summary>
        public const Int32 Authorized = 200;

        /// <summary>
        /// Code du status token invalide
        /// </summary>
        public const Int32 InvalidToken = StatusCodeHelper.Error + 1;

        /// <summary>
        /// Code du status token expiré
        /// </summary>
        public const Int32 ExpiredToken = StatusCodeHelper.Error + 2;

        /// <summary>
        /// Code du status non autorisé.
        /// </summary>
        public const Int32 Unauthorized = StatusCodeHelper.Error + 3;

        /// <summary>
        /// Quota atteint
        /// </summary>
        public const Int32 QuotaReached = StatusCodeHelper.Error + 4;

        /// <summary>
        /// Code du process vérouillé
        /// </summary>
        public const Int32 ProcessLocked = StatusCodeHelper.Error + 5;


        /// <summary>
        /// Code du status erreur de transport.
        /// </summary>
        public const Int32 TransportError = 599;

        /// <summary>
        /// Erreur de version incompatible
        /// </summary>
        public const Int32 IncompatibleVersError = 598;

        /// <summary>
        /// Avertissement de version incompatible
        /// </summary>
        public const Int32 IncompatibleVersWarning = 398;

        /// <summary>
        /// Erreur d'obsolescence du service
        /// </summary>
        public const Int32 ObsoleteServiceError = 597;

        /// <summary>
        /// Avertissement d'obsolescence du service
        /// </summary>
        public const Int32 ObsoleteServiceWarning = 397;


        ///<summary>
        /// Error http 500
        ///</summary>
        public static bool IsCodeError(Int32 statusCode)
        {
            // Accepts 500 to 599, so the token, quota and lock codes (501 to 505) and the
            // transport and version codes count as errors, but Maintenance (600) does not.
            return StatusCodeHelper.Error <= statusCode && !(599 < statusCode);
        }
    }
}
