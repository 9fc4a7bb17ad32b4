using System.Collections.Generic;
using System.Linq;
using apd.Sockets;
using WPF_Dispatch.EndPoint;

namespace WPF_Dispatch
{
    /// <summary>
    /// The pipes that serve the client connections: a connection gets an idle pipe (one whose client is
    /// gone and whose state is back to 0), or a new one when all are busy.
    /// </summary>
    internal class TranPipePool
    {
        private readonly List<TranPipe> _pipes = new List<TranPipe>();
        private readonly int _numStart;

        public TranPipePool(int numStart)
        {
            _numStart = numStart;
        }

        public TranPipe GetFreePipe(ApdSocket socket, object form)
        {
            lock (_pipes)
            {
                // The first pipes are made with the first connection (settings are loaded by then).
                while (_pipes.Count < _numStart) _pipes.Add(new TranPipe { IdPipe = _pipes.Count + 1 });
                var pipe = _pipes.FirstOrDefault(p => p.CliEndPoint == null && p.Stato == 0);
                if (pipe == null)
                {
                    pipe = new TranPipe { IdPipe = _pipes.Count + 1 };
                    _pipes.Add(pipe);
                }
                pipe.MLogmsg = form;
                pipe.CliEndPoint = new ApdEndPoint(socket);
                return pipe;
            }
        }

        /// <summary>Ends every pipe; the next connection starts new ones.</summary>
        public void StopPipe()
        {
            List<TranPipe> pipes;
            lock (_pipes)
            {
                pipes = _pipes.ToList();
                _pipes.Clear();
            }
            foreach (var pipe in pipes)
                pipe.Stop();
        }
    }
}
