/*
 * Internal timer contract with a settable Interval, a Start method, and disposal through
 * IDisposable.
 */
using System;
using System.Threading;

namespace SolraDex.AlyCE.LongOperationEngine
{
    internal interface ITimer : IDisposable
    {
        TimeSpan Interval { get; set; }

        void Start();
    }
}
