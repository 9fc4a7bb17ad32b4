// Written from the callers in this part (the original file is missing): counts events and gives
// the average time between them since the counter started.
using System;
using System.Diagnostics;

namespace Ox.Framework.Sys.Utils
{
    /// <summary>The unit of an average of a TimeCounter.</summary>
    public enum EvaluateTimeCounter
    {
        Millisecond = 0,
        Second = 1,
    }

    public class TimeCounter
    {
        private readonly Stopwatch watch = Stopwatch.StartNew();
        private int count;

        /// <summary>A counter that can be used by several threads at once.</summary>
        public static TimeCounter Synchronize(TimeCounter counter)
        {
            if (counter == null)
                throw new ArgumentNullException("counter");
            return counter is SyncTimeCounter ? counter : new SyncTimeCounter(counter);
        }

        /// <summary>The number of events counted.</summary>
        public virtual int Count
        {
            get { return count; }
        }

        /// <summary>Counts one event.</summary>
        public virtual void Inc()
        {
            count++;
        }

        /// <summary>The time since the start divided by the number of events (0 before the first).</summary>
        public virtual double Average(EvaluateTimeCounter unit)
        {
            if (count == 0)
                return 0;
            double elapsed = unit == EvaluateTimeCounter.Second ? watch.Elapsed.TotalSeconds : watch.Elapsed.TotalMilliseconds;
            return elapsed / count;
        }

        private sealed class SyncTimeCounter : TimeCounter
        {
            private readonly TimeCounter inner;

            public SyncTimeCounter(TimeCounter inner)
            {
                this.inner = inner;
            }

            public override int Count
            {
                get { lock (inner) return inner.Count; }
            }

            public override void Inc()
            {
                lock (inner) inner.Inc();
            }

            public override double Average(EvaluateTimeCounter unit)
            {
                lock (inner) return inner.Average(unit);
            }
        }
    }
}
