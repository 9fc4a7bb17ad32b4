using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Menu
{
    /// <summary>
    /// A menu: an ordered list of items (commands, separators, sub-menus). The client numbers the
    /// items from 1 in the order they are shown, sub-menu items right after their sub-menu.
    /// </summary>
    public abstract class BaseMenu : BaseControl
    {
        private readonly List<IMenuItem> _items = new List<IMenuItem>();

        public IList<IMenuItem> MenuItems
        {
            get { return new ReadOnlyCollection<IMenuItem>(_items); }
        }

        public void AddMenuItem(IMenuItem item)
        {
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            _items.Add(item);
        }

        /// <summary>
        /// Removes (and disposes) every item, so the menu can be filled again.
        /// </summary>
        internal void RemoveMenuItems()
        {
            foreach (var item in _items)
            {
                item.Dispose();
            }

            _items.Clear();
        }

        /// <summary>
        /// The item the client numbers <paramref name="index"/> (from 1), sub-menus included; null
        /// when there is none.
        /// </summary>
        protected IMenuItem FindItemByIndex(int index)
        {
            var current = 0;
            return FindItemByIndex(this, index, ref current);
        }

        private static IMenuItem FindItemByIndex(BaseMenu menu, int index, ref int current)
        {
            foreach (var item in menu._items)
            {
                if (++current == index)
                {
                    return item;
                }

                var subMenu = item as BaseMenu;
                if (subMenu != null)
                {
                    var found = FindItemByIndex(subMenu, index, ref current);
                    if (found != null)
                    {
                        return found;
                    }
                }
            }

            return null;
        }

        protected override void DisposeManagedResources()
        {
            foreach (var item in _items)
            {
                item.Dispose();
            }

            _items.Clear();
            base.DisposeManagedResources();
        }
    }
}
