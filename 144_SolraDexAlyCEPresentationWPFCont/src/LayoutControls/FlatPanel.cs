using SolraDex.AlyCE.Presentation.WPF.Controls.LayoutControls.Base;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.LayoutControls
{
    /// <summary>
    /// Flat items panel that lays out a form's controls; ExtendedGridControl looks for it above
    /// itself to move the focus on to the next control.
    /// </summary>
    public class FlatPanel : BaseFlatPanel
    {
    }
}
