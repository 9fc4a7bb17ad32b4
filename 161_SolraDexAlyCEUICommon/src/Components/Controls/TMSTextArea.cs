namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A multi-line text field, limited to MaxLength characters when set.
    /// </summary>
    public class TMSTextArea : TMSTextValue
    {
        public string MaxLength { get; set; }
    }
}
