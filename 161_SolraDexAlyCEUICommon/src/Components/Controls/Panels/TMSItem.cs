namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// A plain item of an item container; a form container shows one hosted form in each.
    /// </summary>
    public class TMSItem : BaseItem
    {
    }
}
