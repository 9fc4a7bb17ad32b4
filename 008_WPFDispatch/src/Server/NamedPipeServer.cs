using System;
using System.IO;
using System.IO.Pipes;
using System.Text;
using System.Threading;

namespace WPF_Dispatch.Server
{
    /// <summary>
    /// The pipe's named pipe (IPC with the started program, the pipe's name): lines that the program
    /// writes go to the pipe as OnDataEvent; the pipe is opened again for the next program.
    /// </summary>
    internal class NamedPipeServer : IDisposable
    {
        private readonly TranPipe _owner;
        private readonly PipeParam _pipe = new PipeParam { BufferSize = 4096 * 32 };
        private Thread _thread;
        private volatile bool _stop;

        public event ServerDataHandler OnDataEvent;
        public event ServerErrorHandler OnError;

        public NamedPipeServer(TranPipe owner)
        {
            _owner = owner;
        }

        public bool EnableCache { get; set; }

        public string procID { get; set; }

        public string IDConnessione { get; set; }

        public void StartListen()
        {
            if (_thread != null) return;
            _stop = false;
            _pipe.Name = _owner.Name;
            _thread = new Thread(Listen) { IsBackground = true, Name = "NamedPipeServer " + _pipe.Name };
            _thread.Start();
        }

        public void StopSession()
        {
            _stop = true;
            try
            {
                _pipe.HPipe?.Dispose();
            }
            catch (Exception)
            {
            }
            _thread?.Join(2000);
            _thread = null;
        }

        public void Dispose()
        {
            StopSession();
        }

        private void Listen()
        {
            while (!_stop)
            {
                try
                {
                    using (var pipe = new NamedPipeServerStream(_pipe.Name, PipeDirection.InOut, 1, PipeTransmissionMode.Byte, PipeOptions.None, _pipe.BufferSize, _pipe.BufferSize))
                    {
                        _pipe.HPipe = pipe;
                        pipe.WaitForConnection();
                        using (var reader = new StreamReader(pipe, Encoding.UTF8))
                        {
                            string line;
                            while (!_stop && (line = reader.ReadLine()) != null)
                                if (line.Length > 0) OnDataEvent?.Invoke(_owner, line + "\n");
                        }
                    }
                }
                catch (Exception ex)
                {
                    if (_stop) return;
                    OnError?.Invoke(_owner, ErrorCode.Generic, ex.Message);
                    Thread.Sleep(1000);
                }
            }
        }
    }
}
