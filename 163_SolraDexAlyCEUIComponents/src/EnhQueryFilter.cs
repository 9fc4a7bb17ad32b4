using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using SolraDex.AlyCE.Query;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// The filter and the sort the user set on one field (node) of the enhanced query box: how the
    /// field is compared (Comparer) with Value, ValueBetween or the listed ValuesIn, how nulls are
    /// treated, and the sort order with its priority. Each change raises PropertyChanged for the
    /// property and then "ComputeSearchFilter" or "ComputeSortOrders", which the view model uses
    /// to rebuild the search.
    /// </summary>
    public class EnhQueryFilter : INotifyPropertyChanged
    {
        private EnhQueryComparer _comparer;
        private object _value;
        private object _valueBetween;
        private EnhQueryNullHandling _nullHandling;
        private OrderTypes _order;
        private int? _orderPriority;
        private bool _valuesInPanelShown;

        public EnhQueryFilter(EnhQueryNode node)
        {
            if (node == null)
                throw new ArgumentNullException("node");

            Alias = node.Alias;
            Description = node.Description;
            Type = node.Type;
            ValuesIn = new List<object>();
            _comparer = EnhQueryComparer.Equal;
            _nullHandling = EnhQueryNullHandling.None;
            _order = OrderTypes.No;
        }

        public event PropertyChangedEventHandler PropertyChanged;

        public string Alias { get; private set; }

        public string Description { get; private set; }

        public Type Type { get; private set; }

        public EnhQueryComparer Comparer
        {
            get { return _comparer; }
            set
            {
                if (_comparer == value)
                    return;
                _comparer = value;
                Notify("Comparer", "EnabledIn", "EnabledBetween", "ComparerTooltip", "IsFilterModified", "ComputeSearchFilter");
            }
        }

        public string ComparerTooltip
        {
            get { return Comparer.ToString(); }
        }

        /// <summary>
        /// The value compared with. With In or NotIn each value set is added to ValuesIn.
        /// </summary>
        public object Value
        {
            get { return _value; }
            set
            {
                ValueModified = true;
                if (EnabledIn)
                {
                    if (value != null && !ValuesIn.Contains(value))
                        ValuesIn.Add(value);
                    _value = null;
                }
                else
                {
                    _value = value;
                }

                Notify("Value", "IsFilterModified", "ComputeSearchFilter");
            }
        }

        /// <summary>
        /// The upper bound of Between and NotBetween.
        /// </summary>
        public object ValueBetween
        {
            get { return _valueBetween; }
            set
            {
                _valueBetween = value;
                ValueModified = true;
                Notify("ValueBetween", "IsFilterModified", "ComputeSearchFilter");
            }
        }

        public IList<object> ValuesIn { get; private set; }

        public bool ValuesInPanelShown
        {
            get { return _valuesInPanelShown; }
            set
            {
                if (_valuesInPanelShown == value)
                    return;
                _valuesInPanelShown = value;
                Notify("ValuesInPanelShown");
            }
        }

        public EnhQueryNullHandling NullHandling
        {
            get { return _nullHandling; }
            set
            {
                if (_nullHandling == value)
                    return;
                _nullHandling = value;
                Notify("NullHandling", "IsFilterModified", "ComputeSearchFilter");
            }
        }

        public OrderTypes Order
        {
            get { return _order; }
            set
            {
                if (_order == value)
                    return;
                _order = value;
                Notify("Order", "IsOrderModified", "ComputeSortOrders");
            }
        }

        public int? OrderPriority
        {
            get { return _orderPriority; }
            set
            {
                if (_orderPriority == value)
                    return;
                _orderPriority = value;
                Notify("OrderPriority", "ComputeSortOrders");
            }
        }

        /// <summary>
        /// A value was set since the filter was made or cleared.
        /// </summary>
        public bool ValueModified { get; private set; }

        public bool EnabledIn
        {
            get { return Comparer == EnhQueryComparer.In || Comparer == EnhQueryComparer.NotIn; }
        }

        public bool EnabledBetween
        {
            get { return Comparer == EnhQueryComparer.Between || Comparer == EnhQueryComparer.NotBetween; }
        }

        public bool IsFilterModified
        {
            get { return ValueModified || ValuesIn.Any() || NullHandling != EnhQueryNullHandling.None; }
        }

        public bool IsOrderModified
        {
            get { return Order != OrderTypes.No; }
        }

        /// <summary>
        /// Back to no filter and no sort.
        /// </summary>
        public void Clear()
        {
            _comparer = EnhQueryComparer.Equal;
            _value = null;
            _valueBetween = null;
            ValuesIn.Clear();
            _nullHandling = EnhQueryNullHandling.None;
            _order = OrderTypes.No;
            _orderPriority = null;
            ValueModified = false;
            Notify("Comparer", "Value", "ValueBetween", "NullHandling", "Order", "OrderPriority", "EnabledIn", "EnabledBetween",
                   "ComparerTooltip", "IsFilterModified", "IsOrderModified", "ComputeSearchFilter", "ComputeSortOrders");
        }

        private void Notify(params string[] propertyNames)
        {
            var handler = PropertyChanged;
            if (handler == null)
                return;
            foreach (var name in propertyNames)
                handler(this, new PropertyChangedEventArgs(name));
        }

        public override string ToString()
        {
            return string.Format("{0} {1} {2}", Alias, Comparer, Value);
        }
    }
}
