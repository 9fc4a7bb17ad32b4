using System;
using System.Collections.Generic;
using System.Windows.Threading;

namespace SolraDex.AlyCE.Presentation.WPF.Controls
{
    /// <summary>
    /// Event handler list for DispatchedObservableCollection: each handler is called on the
    /// dispatcher of the thread that added it.
    /// </summary>
    public class DispatchEvent
    {
        private readonly List<KeyValuePair<Delegate, Dispatcher>> _handlers = new List<KeyValuePair<Delegate, Dispatcher>>();

        public void Add(Delegate handler)
        {
            if (handler == null) return;
            lock (_handlers)
                _handlers.Add(new KeyValuePair<Delegate, Dispatcher>(handler, Dispatcher.CurrentDispatcher));
        }

        public void Remove(Delegate handler)
        {
            lock (_handlers)
            {
                int index = _handlers.FindLastIndex(h => h.Key == handler);
                if (index >= 0) _handlers.RemoveAt(index);
            }
        }

        public void Fire(object sender, EventArgs e)
        {
            KeyValuePair<Delegate, Dispatcher>[] handlers;
            lock (_handlers)
                handlers = _handlers.ToArray();
            foreach (var handler in handlers)
            {
                if (handler.Value == null || handler.Value.CheckAccess())
                    handler.Key.DynamicInvoke(sender, e);
                else
                    handler.Value.Invoke(handler.Key, sender, e);
            }
        }
    }
}
