namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// An entry of a <see cref="TMSSideBarContainer"/>, listed under its group.
    /// </summary>
    public class TMSSideBarItem : BaseItem, ISideBarItem
    {
        public TMSSideBarItem(string groupName, string caption)
            : base(caption)
        {
            GroupName = groupName;
        }

        public string GroupName { get; private set; }
    }
}
