using System.Linq;
using System.Windows;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A list box with a check box per item; <see cref="CheckedItems"/> holds the checked ones.
    /// </summary>
    public class TMSCheckedList : TMSList
    {
        public static readonly DependencyProperty CheckedItemsProperty = DependencyProperty.Register(
            "CheckedItems", typeof(RangeValuesList), typeof(TMSCheckedList), new PropertyMetadata(null, OnPropertyChanged));

        public TMSCheckedList()
        {
            SetValue(CheckedItemsProperty, new RangeValuesList());
        }

        public RangeValuesList CheckedItems
        {
            get { return (RangeValuesList)GetValue(CheckedItemsProperty); }
            set { TrySetValue(CheckedItemsProperty, value); }
        }

        /// <summary>
        /// Checks an unchecked item and unchecks a checked one, then tells the client.
        /// </summary>
        public void ToggleItem(RangeValueItem item)
        {
            var checkedItems = CheckedItems;
            if (checkedItems.Any(i => i == item))
            {
                checkedItems.Remove(item);
            }
            else
            {
                checkedItems.Add(item);
            }

            if (IsActive)
            {
                ((TMSCheckedListController)Host.CreateController(this)).SendToggleItem(item);
            }
        }
    }
}
