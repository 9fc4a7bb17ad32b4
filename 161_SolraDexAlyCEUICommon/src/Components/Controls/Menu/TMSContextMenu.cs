using SolraDex.AlyCE.UI.Common.Controllers.Menu;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Menu
{
    /// <summary>
    /// The context menu of a control: Show opens it on the client, and the item the user picks
    /// (SelectedItem, numbered from 1) runs.
    /// </summary>
    public class TMSContextMenu : BaseMenu
    {
        private int _selectedItem;

        public int SelectedItem
        {
            get { return _selectedItem; }
            set
            {
                _selectedItem = value;
                var item = FindItemByIndex(value);
                if (item != null)
                {
                    item.Exec();
                }
            }
        }

        public void Show()
        {
            ((IContextMenuController)Host.CreateController(this)).Show();
        }
    }
}
