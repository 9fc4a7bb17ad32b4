/*
 * Holds a tree item's identity, parent link, state and display name, and tells WPF bindings
 * through PropertyChanged when the name changes.
 */
using System.ComponentModel;



namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class BaseTreeNode: INotifyPropertyChanged
    {
        /// <summary>
        /// Only Name raises PropertyChanged, so changes to ID, ParentID and State reach no bound
        /// listener.
        /// </summary>
        public int ID { get; set; }
        public int ParentID { get; set; }
        string _name { get; set; }
        public Node_State State { get; set; }
        public string Name
        {
            get
            {
                return _name;
            }
            set
            {
                _name = value;
                OnPropertyChanged("Name");
            }
        }


        public event PropertyChangedEventHandler PropertyChanged;
        protected void OnPropertyChanged(string propertyName)
        {
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
