using System.Windows;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
    /// <summary>
    /// Read side of a control's layout, keeping the original geometry beside the current one so the
    /// change can be measured.
    /// </summary>
    public interface ILayoutInfo : ILayoutInfoModified
    {
        /// <summary>
        /// Original position.
        /// </summary>
        Point OriginalPos { get; }

        /// <summary>
        /// Original size.
        /// </summary>
        Size OriginalSize { get; }

        /// <summary>
        /// Current position.
        /// </summary>
        Point Pos { get; }

        /// <summary>
        /// Current size.
        /// </summary>
        Size Size { get; }

        /// <summary>
        /// Current margin.
        /// </summary>
        Thickness Margin { get; }

        /// <summary>
        /// Delta between current and original sizes.
        /// </summary>
        Point Delta();
    }
}
