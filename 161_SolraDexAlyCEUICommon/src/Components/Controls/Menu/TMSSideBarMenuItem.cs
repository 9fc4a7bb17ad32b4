using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Menu
{
    /// <summary>
    /// A command of a side bar, listed under its group. Its context menu starts empty.
    /// </summary>
    public class TMSSideBarMenuItem : BaseCommandControl, IMenuItem, ISideBarItem, IWithContextMenu
    {
        public TMSSideBarMenuItem()
        {
            ContextMenu = new TMSContextMenu();
        }

        public string GroupName { get; set; }

        public TMSContextMenu ContextMenu { get; private set; }

        public bool ItemVisible
        {
            get { return Visible; }
        }

        public bool ItemEnabled
        {
            get { return Enabled; }
        }
    }
}
