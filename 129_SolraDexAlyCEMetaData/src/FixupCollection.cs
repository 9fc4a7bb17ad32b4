/*
 * Observable collection that skips inserting an item it already contains and clears by removing
 * items one at a time, so each removal event reports the removed item.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;

namespace SolraDex.AlyCE.MetaData
{
    public class FixupCollection<T> : ObservableCollection<T>
    {
        protected override void ClearItems()
        {
            new List<T>(this).ForEach(t => base.Remove(t));
        }

        protected override void InsertItem(int index, T item)
        {
            if (!base.Contains(item))
            {
                base.InsertItem(index, item);
            }
        }
    }
}
