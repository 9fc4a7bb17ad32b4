/*
 * Plain settable data for one sidebar entry: its id, its parent's id and its caption.
 */
using System.ComponentModel.DataAnnotations;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    public class SideBarItem : ISideBarItemDescriptor
    {
        #region Public properties

        public int ItemId { get; set; }
        public int ParentId { get; set; }
        #endregion
        public string Caption { get; set; }
    }
}
