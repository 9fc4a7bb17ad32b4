using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using System.Threading.Tasks.Dataflow;
using SolnoVio.Core;
using SolraDex.FenriVia.WFO.Shared;
using Xunit;

namespace Web.Tests
{
    /// <summary>007's data flow bus: the WFO notifications queued for handling in the background.</summary>
    public class DataFlowBusTests
    {
        private sealed class Notification : IDataBusRequest, IAsyncHandleEvent
        {
            private readonly string _name;
            private readonly List<string> _log;

            public Notification(string name, List<string> log)
            {
                _name = name;
                _log = log;
            }

            public ManualResetEventSlim Handled { get; } = new ManualResetEventSlim();
            public IDictionary<string, string> Params { get; } = new Dictionary<string, string>();
            public IAsyncHandleEvent Handler => this;

            public IResponse CanHandleEvent(IRequest request) => null;

            public async Task HandleEventAsync(IRequest request)
            {
                lock (_log) _log.Add(_name + " start");
                await Task.Delay(100);
                lock (_log) _log.Add(_name + " end");
                Handled.Set();
            }
        }

        [Fact]
        public void Requests_are_handled_one_after_another_in_their_order()
        {
            var log = new List<string>();
            var second = new Notification("second", log);
            using (var bus = new DataFlowBus())
            {
                bus.GetBuffer().Post(new Notification("first", log));
                bus.GetBuffer().Post(second);
                Assert.True(second.Handled.Wait(TimeSpan.FromSeconds(60)), "the second request was handled");
            }

            Assert.Equal(new[] { "first start", "first end", "second start", "second end" }, log);
        }
    }
}
