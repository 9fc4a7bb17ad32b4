/*
 * Runs requests one at a time, in posting order: producers post to the buffer from GetBuffer, a
 * receive loop forwards each item to the worker, and the worker runs each request's handler on one
 * dedicated STA thread. The worker allows no parallelism and awaits each handler before it takes
 * the next request. Dispose completes the buffer, which ends the loop, completes the worker and
 * then releases the STA thread.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using System.Threading.Tasks.Dataflow;
using System.Threading.Tasks.Schedulers;

using SolraDex.FenriVia.WFO.Shared;

using WebApi.Shared;

namespace SolnoVio.Core
{
    public class DataFlowBus : IDataFlowBus
    {
        private readonly BufferBlock<IRequest> _startBuffer;
        private readonly ActionBlock<IRequest> _worker;

        private readonly StaTaskScheduler _sta;

        /// <summary>
        /// Number of null requests received so far, used only in the warning text.
        /// </summary>
        private int _count;

        public DataFlowBus()
        {
            _startBuffer = new BufferBlock<IRequest>(new DataflowBlockOptions
            {
                MaxMessagesPerTask = 1, 
                EnsureOrdered = true
            });

            // Only one STA thread exists, so every handler starts on that same thread.
            _sta = new StaTaskScheduler(1);

            var excl = new ConcurrentExclusiveSchedulerPair();

            Func<IRequest, Task> action = async request =>
            {
                var dataBusRequest = request as IDataBusRequest;
                // Anything that is not an IDataBusRequest, including a forwarded null, is logged
                // and dropped without stopping the worker.
                if (dataBusRequest == null)
                {
                    var err = $"Expected 'IDataBusRequest' request but was {request?.GetType().Name}";
                    if (HostLog.IsErrorEnabled()) HostLog.Error(err);
                    return;
                }

                // StartNew with an async lambda yields a nested task. Unwrap gives a task that
                // finishes only when HandleEventAsync itself completes, so the await below holds
                // the worker until the handler is done.
                using (var task = Task.Factory.StartNew(async () =>
                {
                    try
                    {
                        var applicationNotify = dataBusRequest.Handler;
                        await applicationNotify.HandleEventAsync(request);
                    }
                    catch (Exception e)
                    {
                        // Handler exceptions are swallowed here, so one failing request does not
                        // fault the worker block.
                        if (HostLog.IsErrorEnabled()) HostLog.Error($"Manage STA thread error {e}");
                    }
                }, 
                CancellationToken.None,
                TaskCreationOptions.None,
                _sta).Unwrap())
                {
                    if (HostLog.IsDebugEnabled()) HostLog.Debug($"Manage thread {request} start");

                    await task.ConfigureAwait(false);

                    if (HostLog.IsDebugEnabled()) HostLog.Debug($"Manage thread {request} end");
                }
            };

            _worker = new ActionBlock<IRequest>(action,  
                new ExecutionDataflowBlockOptions
                {
                    MaxDegreeOfParallelism = 1,
                    MaxMessagesPerTask = 1,
                    TaskScheduler = excl.ConcurrentScheduler
                });

            _count = 0;

            // Starts the receive loop, which keeps running in the background for the bus's
            // lifetime.
            ElabRequest(_startBuffer);
        }

        private async Task ElabRequest(ISourceBlock<IRequest> source)
        {
            // This returns false once the buffer is completed and emptied, which ends the loop.
            while (await source.OutputAvailableAsync())
            {
                try
                {
                    var request = source.Receive();
                    if (request == null)
                    {
                        Interlocked.Increment(ref _count);

                        if (HostLog.IsWarnEnabled()) HostLog.Warn($"DataFlowBus receive null request {_count} !");

                        _worker.Post(null);
                    }
                    else
                    {
                        _worker.Post(request);
                    }
                }
                catch (Exception e)
                {
                    // Errors are logged per item, and the loop moves on to the next request.
                    if (HostLog.IsErrorEnabled()) HostLog.Error($"ElabRequest BUS error {e}");
                }
            }

            // The worker still finishes the requests already posted to it, and its completion then
            // triggers the STA release in Dispose.
            _worker.Complete();
        }

        public BufferBlock<IRequest> GetBuffer()
        {
            return _startBuffer;
        }

        public void Dispose()
        {
            _startBuffer.Complete();

            // The STA scheduler is released only after the worker has processed every forwarded request.
            _worker.Completion.ContinueWith(t => _sta?.Dispose());
        }
    }
}
