using System;
using System.ComponentModel;
using System.Threading;
using Ox.Sys.OxComponentModel;
using Xunit;

[assembly: OxRegisterMessageAssembly(true)]
[assembly: Ox.Sys.OxComponentModel.OxPlugIn.OxRegisterPlugInType(typeof(Ox.Tests.SamplePlugIn))]

namespace Ox.Tests
{
    [Serializable]
    [OxIdMessage("ox.tests.ping")]
    public class PingMessage
    {
        public string Text;
    }

    public class RegisterMessagesTests
    {
        [Fact]
        public void MessageTypesOfTheLoadedAssembliesAreRegisteredByTheirId()
        {
            OxRegisterMessages.StartRecording(typeof(RegisterMessagesTests).Assembly);

            Assert.True(OxRegisterMessages.IsRegistered(typeof(PingMessage)));
            Assert.Equal("ox.tests.ping", OxRegisterMessages.GetId(new PingMessage(), true));
            Assert.Same(typeof(PingMessage), OxRegisterMessages.GetMessageTypeInfo("ox.tests.ping").UnderlyingMessageType);
        }
    }

    public class BackgroundWorkerTests
    {
        [Fact]
        public void WorkRunsOnItsThreadAndReportsProgressAndResult()
        {
            using (OxBackgroundWorker worker = new OxBackgroundWorker { WorkerReportsProgress = true, GetUserStateOnRunWorkerCompleted = true })
            {
                int progress = -1;
                object result = null;
                int workThread = 0;
                worker.DoWork += (s, e) => { workThread = Thread.CurrentThread.ManagedThreadId; worker.ReportProgress(50); };
                worker.ProgressChanged += (s, e) => progress = e.ProgressPercentage;
                worker.RunWorkerCompleted += (s, e) => result = e.Result;

                worker.RunWorkerAsync("input");
                Assert.True(worker.Join(10000));

                Assert.NotEqual(Thread.CurrentThread.ManagedThreadId, workThread);
                Assert.Equal(50, progress);
                Assert.Equal("input", result);
                Assert.False(worker.IsBusy);
            }
        }
    }
}

namespace Ox.Tests
{
    using System.Runtime.InteropServices;
    using Ox.Sys.OxComponentModel.OxPlugIn;

    [Guid("0F8E6E2C-6B7C-4E39-9D7A-4C3B8B0F6A11")]
    [OxPlugInInfo("Sample plug-in", "Plug-in of the tests", "Sample")]
    [OxPlugInActionInfo("3C2D1B0A-1111-4222-8333-944455556666", "Second", Key = 2)]
    [OxPlugInActionInfo("3C2D1B0A-1111-4222-8333-944455556665", "First", Key = 1)]
    public class SamplePlugIn
    {
    }

    public class PlugInDiscoveryTests
    {
        [Fact]
        public void PlugInsDeclaredByTheAssemblyAreDescribedWithTheirActions()
        {
            IOxPlugInInfo[] infos = OxPlugInHelper.BuilderServices.GetPlugInfo(typeof(PlugInDiscoveryTests).Assembly);

            IOxPlugInInfo info = Assert.Single(infos);
            Assert.Equal("Sample plug-in", info.Text);
            Assert.Same(typeof(SamplePlugIn), info.PlugInType);
            Assert.Equal(new[] { "First", "Second" }, Array.ConvertAll(info.Actions, a => a.Text));
        }
    }
}
