namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A text field. Mask and MaskPlaceHolder, when set, shape the input on the client.
    /// </summary>
    public class TMSTextValue : BaseValueControl
    {
        public string Mask { get; set; }

        public string MaskPlaceHolder { get; set; }
    }
}
