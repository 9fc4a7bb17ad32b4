/*
 * Contract for a one-line header summary; BaseControl implements it by returning "label = value".
 */
namespace SolraDex.AlyCE.Presentation.WPF.Controls.LayoutControls.Base
{
    public interface IShowInHeaderControl
    {
        string GetHeaderString();
    }
}
