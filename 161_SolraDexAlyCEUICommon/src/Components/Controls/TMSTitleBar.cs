namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A label the client shows as the title bar of a section.
    /// </summary>
    public class TMSTitleBar : TMSLabel
    {
    }
}
