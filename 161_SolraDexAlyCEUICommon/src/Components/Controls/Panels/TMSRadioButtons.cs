namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// A framed group of radio buttons.
    /// </summary>
    public class TMSRadioButtons : BaseSelectedItemContainer
    {
    }
}
