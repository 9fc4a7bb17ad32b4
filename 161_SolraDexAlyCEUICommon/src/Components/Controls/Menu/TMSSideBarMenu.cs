namespace SolraDex.AlyCE.UI.Common.Components.Controls.Menu
{
    /// <summary>
    /// A side bar of commands, listed by group; SelectedItem is the entry last chosen.
    /// </summary>
    public class TMSSideBarMenu : BaseMenuWithSelectedItem
    {
    }
}
