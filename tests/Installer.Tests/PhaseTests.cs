using System;
using System.Threading;
using AltaBex.InstallModule;
using Xunit;

namespace Installer.Tests
{
    /// <summary>010's install phases (Fase), chained as UnitInstall chains them.</summary>
    public class PhaseTests
    {
        [Fact]
        public void A_phase_whose_work_throws_ends_with_that_error()
        {
            var ended = new ManualResetEventSlim();
            Exception error = null;
            var fase = new Fase
            {
                ContinueWith = new Fase(),
                DoFase = (s, e) => { throw new InvalidOperationException("copy failed"); },
                OnFaseEnd = (f, e) =>
                {
                    error = e;
                    ended.Set();
                }
            };

            fase.StartFase();

            Assert.True(ended.Wait(TimeSpan.FromSeconds(20)), "the phase ended");
            Assert.Equal("copy failed", Assert.IsType<InvalidOperationException>(error).Message);
        }
    }
}
