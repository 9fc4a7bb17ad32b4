namespace SolraDex.AlyCE.UI.Common.Components.Controls.Menu
{
    /// <summary>
    /// A separator line of a context menu (shown as "-", never runs anything).
    /// </summary>
    public class TMSContextMenuSeparator : BaseControl, IMenuItem
    {
        public TMSContextMenuSeparator()
        {
            SetValue(CaptionProperty, "-");
        }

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
            get { return false; }
        }

        public void Exec()
        {
        }
    }
}
