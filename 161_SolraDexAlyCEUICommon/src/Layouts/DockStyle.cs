/*
 * Single dock position; unlike Anchor, these are plain values rather than combinable flags.
 */
namespace SolraDex.AlyCE.UI.Common.Layouts
{
    public enum DockStyle
    {
        None = 0,
        Top = 1,
        Left = 2,
        Bottom = 3,
        Right = 4,
        Fill = 5
    }
}
