namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// A tab control: one <see cref="TMSTabItem"/> per tab.
    /// </summary>
    public class TMSTabContainer : BaseActiveItemContainer
    {
    }
}
