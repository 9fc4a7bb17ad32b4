using System;
using System.ComponentModel;
using SolraDex.AlyCE.Common;

namespace SolraDex.AlyCE.UI.Common.Models
{
    /// <summary>
    /// One filter row of the query builder: the field (PropertyName, Description, Type), how it
    /// is compared (Comparer) with Value, and how it joins the rows before it (LogicalOperator).
    /// Comparer and Value are edited through bindings and raise PropertyChanged.
    /// </summary>
    public class LookupFilter : INotifyPropertyChanged
    {
        private SearchComparer _comparer;
        private object _value;

        public event PropertyChangedEventHandler PropertyChanged;

        public SearchLogicalOperators LogicalOperator { get; set; }

        public string PropertyName { get; set; }

        public string Description { get; set; }

        public Type Type { get; set; }

        public SearchComparer Comparer
        {
            get { return _comparer; }
            set
            {
                if (Equals(_comparer, value))
                    return;
                _comparer = value;
                OnPropertyChanged("Comparer");
            }
        }

        public object Value
        {
            get { return _value; }
            set
            {
                if (Equals(_value, value))
                    return;
                _value = value;
                OnPropertyChanged("Value");
            }
        }

        private void OnPropertyChanged(string propertyName)
        {
            var handler = PropertyChanged;
            if (handler != null)
                handler(this, new PropertyChangedEventArgs(propertyName));
        }

        public override string ToString()
        {
            return string.Format("{0} {1} {2} {3}", LogicalOperator, PropertyName, Comparer, Value);
        }
    }
}
