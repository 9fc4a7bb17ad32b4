namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// A side bar: its items (<see cref="TMSSideBarItem"/> and menu items) are listed by group,
    /// and a click on an entry activates it or runs its menu command.
    /// </summary>
    public class TMSSideBarContainer : BaseActiveItemContainer
    {
    }
}
