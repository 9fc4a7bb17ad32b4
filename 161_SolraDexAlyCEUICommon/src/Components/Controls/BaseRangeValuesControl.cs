using System.Windows;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A control that offers a list of range values (<see cref="RangeValues"/>) and shows one of
    /// them as selected (<see cref="SelectedItem"/>). The client knows the items by position.
    /// </summary>
    public abstract class BaseRangeValuesControl : BaseValueControl
    {
        public static readonly DependencyProperty RangeValuesProperty = DependencyProperty.Register(
            "RangeValues", typeof(RangeValuesList), typeof(BaseRangeValuesControl), new PropertyMetadata(null, OnPropertyChanged));

        public static readonly DependencyProperty SelectedItemProperty = DependencyProperty.Register(
            "SelectedItem", typeof(RangeValueItem), typeof(BaseRangeValuesControl), new PropertyMetadata(null, OnPropertyChanged));

        protected BaseRangeValuesControl()
        {
            SetValue(RangeValuesProperty, new RangeValuesList());
        }

        public RangeValuesList RangeValues
        {
            get { return (RangeValuesList)GetValue(RangeValuesProperty); }
            set { TrySetValue(RangeValuesProperty, value ?? new RangeValuesList()); }
        }

        public RangeValueItem SelectedItem
        {
            get { return (RangeValueItem)GetValue(SelectedItemProperty); }
            set { TrySetValue(SelectedItemProperty, value); }
        }

        /// <summary>
        /// The position of the item in the list: the same instance, or else the first item with
        /// the same Value; -1 when the list holds neither.
        /// </summary>
        public int GetIndexByValue(RangeValueItem item)
        {
            if (item == null)
            {
                return -1;
            }

            var list = RangeValues;
            var index = list.IndexOf(item);
            if (index >= 0)
            {
                return index;
            }

            for (var i = 0; i < list.Count; i++)
            {
                if (string.Equals(list[i].Value, item.Value))
                {
                    return i;
                }
            }

            return -1;
        }

        /// <summary>
        /// The item at the position, or null when the position is outside the list (the client
        /// sends -1 for no selection).
        /// </summary>
        public RangeValueItem GetItemByIndex(int index)
        {
            var list = RangeValues;
            return index >= 0 && index < list.Count ? list[index] : null;
        }
    }
}
