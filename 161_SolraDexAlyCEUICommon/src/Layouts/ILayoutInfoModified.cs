using System;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
    /// <summary>
    /// Tracks whether a layout differs from its original geometry because of manual manipulation.
    /// </summary>
    public interface ILayoutInfoModified
    {
        /// <summary>
        /// Is the layout modified by manual manipulation?
        /// </summary>
        Boolean Modified { get; }

        /// <summary>
        /// Each time setting property <see cref="Pos"/> or <see cref="Size"/> and <see cref="Modified"/> should checks one time if both <see cref="OriginalPos"/>
        /// and new <see cref="Pos"/> or <see cref="OriginalSize"/> and new <see cref="Size"/> were equals!
        /// Otherwise maybe property <see cref="Modified"/> will be still TRUE but it isn't until Pos or Size are different downscan ones.
        /// </summary>
        void InvalidateModified();
    }
}
