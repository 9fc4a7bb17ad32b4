// Stand-in for Cassia, the library over the Windows Terminal Services API (wtsapi32), written from its
// callers in 008 and 067. The sessions are those of the Windows host; this stand-in does not reach
// them: Open, GetSessions and GetSession fail with PlatformNotSupportedException (the callers catch it).
using System;
using System.Collections.Generic;

namespace Cassia
{
    public enum ConnectionState
    {
        Active,
        Connected,
        ConnectQuery,
        Shadowing,
        Disconnected,
        Idle,
        Listening,
        Reset,
        Down,
        Initializing
    }

    public interface ITerminalServicesSession
    {
        int SessionId { get; }
        string UserName { get; }
        ConnectionState ConnectionState { get; }
        void Logoff();
    }

    public interface ITerminalServer : IDisposable
    {
        void Open();
        IList<ITerminalServicesSession> GetSessions();
        ITerminalServicesSession GetSession(int sessionId);
    }

    public interface ITerminalServicesManager
    {
        ITerminalServer GetRemoteServer(string serverName);
        ITerminalServer GetLocalServer();
    }

    public class TerminalServicesManager : ITerminalServicesManager
    {
        public ITerminalServer GetRemoteServer(string serverName)
        {
            return new TerminalServer(serverName);
        }

        public ITerminalServer GetLocalServer()
        {
            return new TerminalServer(Environment.MachineName);
        }

        private sealed class TerminalServer : ITerminalServer
        {
            private readonly string _serverName;

            public TerminalServer(string serverName)
            {
                _serverName = serverName;
            }

            public void Open()
            {
                throw new PlatformNotSupportedException("The terminal services of " + _serverName + " are a service of the Windows host.");
            }

            public IList<ITerminalServicesSession> GetSessions()
            {
                throw new PlatformNotSupportedException("The terminal services of " + _serverName + " are a service of the Windows host.");
            }

            public ITerminalServicesSession GetSession(int sessionId)
            {
                throw new PlatformNotSupportedException("The terminal services of " + _serverName + " are a service of the Windows host.");
            }

            public void Dispose()
            {
            }
        }
    }
}
