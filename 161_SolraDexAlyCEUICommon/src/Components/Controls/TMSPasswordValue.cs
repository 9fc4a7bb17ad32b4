namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A text field whose value the client shows masked.
    /// </summary>
    public class TMSPasswordValue : TMSTextValue
    {
    }
}
