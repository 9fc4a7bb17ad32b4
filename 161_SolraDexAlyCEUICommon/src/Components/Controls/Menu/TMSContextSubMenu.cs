namespace SolraDex.AlyCE.UI.Common.Components.Controls.Menu
{
    /// <summary>
    /// A sub-menu of a context menu: an item that opens its own items.
    /// </summary>
    public class TMSContextSubMenu : BaseMenu, IMenuItem
    {
        public System.Windows.Input.ICommand Command
        {
            get { return null; }
        }

        public bool ItemVisible
        {
            get { return Visible; }
        }

        public bool ItemEnabled
        {
            get { return Enabled; }
        }

        public void Exec()
        {
        }
    }
}
