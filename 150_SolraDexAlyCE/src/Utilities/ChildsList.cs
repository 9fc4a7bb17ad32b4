/*
 * Child list that keeps each item's Parent in step: Add and Insert set it, and Remove clears it
 * only if the item was found. These methods hide List<T>'s methods, so calls made through a
 * List<T> reference skip the update.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Utilities
{
	[Serializable]
	public class ChildsList<T> : List<T>
		where T:TreeNodeEnumerable<T>
	{
		public ChildsList(T parent)
		{
			Parent = parent;
		}

		private T Parent { get; set; }

		public new void Add(T item)
		{
			base.Add(item);
			((TreeNodeEnumerableInternal<T>)Parent).SetAsParent(item);
		}

		public new void Insert(int index, T item)
		{
			base.Insert(index, item);
			((TreeNodeEnumerableInternal<T>)Parent).SetAsParent(item);
		}

		public new bool Remove(T item)
		{
			if (base.Remove(item))
			{
				((TreeNodeEnumerableInternal<T>)Parent).SetNoParent(item);
				return true;
			}
			return false;
		}
	}
}
