/*
 * Represents one node of a range item tree as a flat record: its own ID, the ID of its parent, a
 * kind, a display name and an untyped payload object. Only Name raises change notification, so
 * listeners hear of renames but not of changes to the other properties.
 */
using System;
using System.ComponentModel;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels.Environment
{
    public class RangeItemTreeNode : INotifyPropertyChanged
    {
        private string _name = "";

        public RangeItemTreeNode(int id, string name, RangeItemTreeNodeType nodeType, int parentId, object rangeObject)
        {
            ID = id;
            ParentID = parentId;
            Name = name;
            NodeType = nodeType;
            RangeObject = rangeObject;
        }

        public int ID { get; set; }

        public int ParentID { get; set; }

        public object RangeObject { get; set; }

        public RangeItemTreeNodeType NodeType { get; set; }

        public string Name 
        { 
            get { return _name; } 
            set 
            {
                _name = value;
                OnPropertyChanged("Name");
            } 
        }

        #region INotifyPropertyChanged Members

        public event PropertyChangedEventHandler PropertyChanged;

        protected void OnPropertyChanged(string propertyName)
        {
            // With no subscribers the event is null, so this check skips raising it.
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
        }

        #endregion
    }
}
