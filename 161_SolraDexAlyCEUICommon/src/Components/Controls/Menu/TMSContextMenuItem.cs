namespace SolraDex.AlyCE.UI.Common.Components.Controls.Menu
{
    /// <summary>
    /// A command of a context menu.
    /// </summary>
    public class TMSContextMenuItem : BaseCommandControl, IMenuItem
    {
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
