// Stand-in for apd.Sockets (see ApdSocket.cs): the awaitable queue behind ReadStringAsync and
// AcceptApdSocketAsync.
using System.Collections.Concurrent;
using System.Threading;
using System.Threading.Tasks;

namespace apd.Sockets.Asynchronous
{
    /// <summary>A queue whose readers wait for the next item; after Complete they get the rest, then default(T).</summary>
    public sealed class AsyncQueue<T>
    {
        private readonly ConcurrentQueue<T> _items = new ConcurrentQueue<T>();
        private readonly SemaphoreSlim _available = new SemaphoreSlim(0);
        private volatile bool _completed;

        public bool IsCompleted
        {
            get { return _completed; }
        }

        public void Enqueue(T item)
        {
            _items.Enqueue(item);
            _available.Release();
        }

        public bool TryDequeue(out T item)
        {
            return _items.TryDequeue(out item);
        }

        public void Complete()
        {
            if (_completed) return;
            _completed = true;
            _available.Release();
        }

        public async Task<T> DequeueAsync(CancellationToken cancellationToken)
        {
            while (true)
            {
                T item;
                if (_items.TryDequeue(out item)) return item;
                if (_completed)
                {
                    // keep the completion signal for the next reader
                    _available.Release();
                    return default(T);
                }
                await _available.WaitAsync(cancellationToken).ConfigureAwait(false);
            }
        }
    }
}
