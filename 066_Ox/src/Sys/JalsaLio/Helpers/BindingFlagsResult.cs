using System;

namespace Ox.Sys.JalsaLio.Helpers
{
    /// <summary>
    /// Filtre sur les types de résultat
    /// </summary>
    [Serializable]
    [Flags]
    public enum BindingFlagsResult
    {
        /// <summary>
        /// Résultat ok
        /// </summary>
        OK = 1,

        /// <summary>
        /// Résultat en erreur
        /// </summary>
        Error = 2,

        /// <summary>
        /// Résultat en warning
        /// </summary>
        Warning = 4,

        /// <summary>
        /// Autre résultat
        /// </summary>
        Other = 8,

        /// <summary>
        /// Tous les résultats
        /// </summary>
        All = 255
    }
}
