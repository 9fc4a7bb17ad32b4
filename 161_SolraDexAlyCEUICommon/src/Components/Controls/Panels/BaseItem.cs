namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// A page of an item container (a tab, a side bar entry): a frame whose caption names it on
    /// the client.
    /// </summary>
    public abstract class BaseItem : TMSFrame, IItem
    {
        protected BaseItem()
            : this(null)
        {
        }

        protected BaseItem(string caption)
            : base(false)
        {
            if (caption != null)
            {
                SetValue(CaptionProperty, caption);
            }
        }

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
