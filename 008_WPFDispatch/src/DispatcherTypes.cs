using System;
using System.Diagnostics;
using System.Threading;

namespace WPF_Dispatch
{
    /// <summary>Kind of the text a client pipe is receiving.</summary>
    internal enum MessageType
    {
        Undefined,
        Json
    }

    /// <summary>Notifications that the program's internal connections raise through OnError.</summary>
    internal enum ErrorCode
    {
        Generic,
        /// <summary>A modal window opened (message: its handle): menu commands stop.</summary>
        NotifyStopCommand,
        /// <summary>The modal window closed (message: its handle).</summary>
        NotifyEnableCommand,
        NotifyStartOperation,
        NotifyEndOperation
    }

    /// <summary>State of an RDP server of the legacy pool.</summary>
    internal enum ServerStatus
    {
        inactive,
        active
    }

    /// <summary>A workarea of an RDP session as getrdplist reports it.</summary>
    internal struct PipeJs
    {
        public string Name;
        public string Wrkareaid;
    }

    /// <summary>The RDP server that a session of the legacy pool runs on.</summary>
    internal class RdpServer
    {
        public string Description { get; set; }
        public string IPServer { get; set; }
        public int PortServer { get; set; }
        public ServerStatus Status { get; set; }
        /// <summary>Sessions allowed at most; 0: no limit.</summary>
        public int MaxSession { get; set; }

        /// <summary>The session on this server ended.</summary>
        public void RemoveSession()
        {
            Status = ServerStatus.inactive;
        }
    }

    /// <summary>
    /// A worker thread: Start runs Run on its own thread once; HSignal asks Run to end (it polls it) and
    /// Stop sets it and waits for the thread.
    /// </summary>
    internal abstract class ThreadSimple
    {
        private Thread _thread;
        protected readonly EventWaitHandle HSignal = new ManualResetEvent(false);

        public void Start()
        {
            lock (HSignal)
            {
                if (_thread != null) return;
                HSignal.Reset();
                _thread = new Thread(Run) { IsBackground = true, Name = GetType().Name };
                _thread.Start();
            }
        }

        public void Stop(int millisecondsTimeout = 5000)
        {
            Thread thread;
            lock (HSignal)
            {
                thread = _thread;
                _thread = null;
            }
            HSignal.Set();
            thread?.Join(millisecondsTimeout);
        }

        protected abstract void Run();
    }

    /// <summary>
    /// A Windows desktop (the dispatcher starts each program on a desktop of its own). Here the
    /// program is started as a process of the current session; the desktop name and the session file
    /// are passed to it as arguments.
    /// </summary>
    internal class Desktop
    {
        private Desktop(string name)
        {
            Name = name;
        }

        public string Name { get; private set; }

        public static Desktop GetCurrent()
        {
            return new Desktop("Default");
        }

        public Process CreateProcess(string path, string desktopName, string sessionFile)
        {
            var arguments = string.IsNullOrEmpty(sessionFile) ? $"\"{desktopName}\"" : $"\"{desktopName}\" \"{sessionFile}\"";
            CGlobalLog.Globallog?.Debug("Desktop {0}: start {1} {2}", Name, path, arguments);
            return Process.Start(new ProcessStartInfo(path, arguments) { UseShellExecute = false });
        }
    }
}
