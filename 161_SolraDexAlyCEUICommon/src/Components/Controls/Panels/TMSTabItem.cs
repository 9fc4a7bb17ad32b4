namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// A tab of a <see cref="TMSTabContainer"/>.
    /// </summary>
    public class TMSTabItem : BaseItem
    {
        public TMSTabItem()
        {
        }

        public TMSTabItem(string caption)
            : base(caption)
        {
        }
    }
}
