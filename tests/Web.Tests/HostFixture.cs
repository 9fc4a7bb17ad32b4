using System;

namespace Web.Tests
{
    /// <summary>One running host shared by the tests of a class.</summary>
    public sealed class HostFixture : IDisposable
    {
        public HostFixture()
        {
            Host = new SolnoVioHost().Start();
        }

        public SolnoVioHost Host { get; private set; }

        public void Dispose()
        {
            Host.Dispose();
        }
    }
}
