namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A date field with the client's date picker.
    /// </summary>
    public class TMSDate : TMSTextValue
    {
    }
}
