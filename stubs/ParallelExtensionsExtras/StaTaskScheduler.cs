// Stand-in for System.Threading.Tasks.Schedulers.StaTaskScheduler of ParallelExtensionsExtras,
// written from its callers in this tree: a task scheduler that runs its tasks on a fixed number of
// dedicated single-threaded-apartment threads.
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

namespace System.Threading.Tasks.Schedulers
{
    public sealed class StaTaskScheduler : TaskScheduler, IDisposable
    {
        private readonly BlockingCollection<Task> _tasks = new BlockingCollection<Task>();
        private readonly List<Thread> _threads;

        public StaTaskScheduler(int numberOfThreads)
        {
            if (numberOfThreads < 1) throw new ArgumentOutOfRangeException("numberOfThreads");
            _threads = Enumerable.Range(0, numberOfThreads).Select(i =>
            {
                var thread = new Thread(() =>
                {
                    foreach (var task in _tasks.GetConsumingEnumerable())
                        TryExecuteTask(task);
                });
                thread.IsBackground = true;
                // Apartments exist on Windows only; elsewhere the thread simply runs.
                thread.TrySetApartmentState(ApartmentState.STA);
                return thread;
            }).ToList();
            _threads.ForEach(t => t.Start());
        }

        public override int MaximumConcurrencyLevel
        {
            get { return _threads.Count; }
        }

        protected override void QueueTask(Task task)
        {
            _tasks.Add(task);
        }

        protected override IEnumerable<Task> GetScheduledTasks()
        {
            return _tasks.ToArray();
        }

        /// <summary>Inline only on one of this scheduler's own threads.</summary>
        protected override bool TryExecuteTaskInline(Task task, bool taskWasPreviouslyQueued)
        {
            return _threads.Contains(Thread.CurrentThread) && TryExecuteTask(task);
        }

        public void Dispose()
        {
            if (_tasks.IsAddingCompleted) return;
            _tasks.CompleteAdding();
            foreach (var thread in _threads) thread.Join();
            _tasks.Dispose();
        }
    }
}
