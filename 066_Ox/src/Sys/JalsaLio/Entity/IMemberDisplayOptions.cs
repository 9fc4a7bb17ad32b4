using System;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Options d'affichage d'un membre
    /// </summary>
    public interface IMemberDisplayOptions : IDisposable
    {
        /// <summary>
        /// Autorise le focus
        /// </summary>
        bool AllowFocus { get; }

        /// <summary>
        /// Autorise le regroupement
        /// </summary>
        bool AllowGroup { get; }

        /// <summary>
        /// Autorise le déplacement
        /// </summary>
        bool AllowMove { get; }

        /// <summary>
        /// Autorise la modification
        /// </summary>
        bool AllowEdit { get; }

        /// <summary>
        /// Autorise le tri
        /// </summary>
        bool AllowSort { get; }

        /// <summary>
        /// Autorise l'affichage ou le masquage
        /// </summary>
        bool AllowShowHide { get; }

        /// <summary>
        /// Affiche le libellé
        /// </summary>
        bool ShowCaption { get; }

        /// <summary>
        /// Visible
        /// </summary>
        bool Visible { get; }
    }
}
