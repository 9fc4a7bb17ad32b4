/*
 * Keeps a TCP client connection to a configured IPv4 host alive on a background thread,
 * reconnecting after each drop. Connect starts Run, which repeatedly connects, wraps the socket in
 * an SKEndPoint, fires OnConnect, and blocks until that end point's read thread ends. It then
 * fires OnClose and waits five seconds before trying again. Received text and errors from the end
 * point are relayed through OnReceive and OnError. Close sets the shared _hSignal and closes the
 * sockets so Run leaves its loop instead of reconnecting.
 */
using System;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using Dispatcher.Net.EndPoint;
using Dispatcher.Net.Global;

namespace Dispatcher.Net
{
    public class CNetClient
    {
        private CParam _param;
        private Thread _thRun;
        private Socket _socket;
        private SKEndPoint _esocket;
        private AutoResetEvent _hSignal = new AutoResetEvent(false);        


        public SKEndPoint Socket
        {
            get { return _esocket; }
        }

        public Action<SKEndPoint> OnConnect { get; set; }
        public Action<string> OnReceive { get; set; }
        public Action OnClose { get; set; }
        public Action<Exception> OnError { get; set; }

        public string HostIp 
        { 
            get { return _param.ServerIp; }
            set { _param.ServerIp = value; }
        }

        public int HostPort 
        {
            get { return _param.ServerPort; }
            set { _param.ServerPort = value; }
        }

        public SKEndPoint EndPoint
        {
            get { return _esocket; }   
        }

        public TYPEOFPROTOCOL TypeOfProtocol{get;set;}


        public CNetClient()
        {
            _param = new CParam
                     {
                         ServerIp = "127.0.0.1", 
                         ServerPort = 80
                     };
            _socket = null;
            TypeOfProtocol = TYPEOFPROTOCOL.tpSTRING;
            OnReceive = x => { };
            OnClose = () => { };
            OnError = x => { };
            OnConnect = x => { };
        }

        /// <summary>
        /// Returns the started thread, or null if it could not be created or started; each call
        /// starts a new Run thread that reads the shared _param.
        /// </summary>
        public Thread Connect()
        {
            try
            {
                _thRun = new Thread(Run);
                _thRun.Start(_param);
            }
            catch (Exception ex)
            {
                HostLog.Error("CClient Start error: ", ex);
                _thRun = null;
            }
            return _thRun;
        }
        public void Close()
        {
            try
            {
                if (_thRun != null)
                {
                    if (_esocket != null)
                    {
                        _esocket.StopEngine();
                    }
                    // Setting the signal makes Run's five-second wait return true, so the loop
                    // ends instead of reconnecting; closing _socket also breaks a Connect still in
                    // progress.
                    _hSignal.Set();
                    var s = _socket;
                    if (s != null)
                    {
                        s.Close();
                    }
                    try
                    {
                        _thRun.Join(1000);
                    }
                    catch
                    {
                        _thRun.Abort();
                    }
                }
            }
            finally
            {
                // The signal is cleared only once the thread is gone, so a later Connect does not
                // stop at once; if the thread is still running, the signal stays set for Run to
                // consume.
                if (_thRun == null || !_thRun.IsAlive)
                {
                    _hSignal.Reset();
                }
                _thRun = null;
            }
        }
        /// <summary>
        /// Returns the count from SKEndPoint.Send when the socket is connected; otherwise, or on
        /// any exception such as _socket still being null, it returns -1.
        /// </summary>
        public int Send(string msg)
        {
            int i = -1;
            try
            {
                if (_socket.Connected)
                {
                    i = _esocket.Send(msg);
                }
            }
            catch
            {
            }
            return i;
        }

        private void Run(object param)
        {
            CParam par = param as CParam;
            try
            {
                do
                {
                    HostLog.Info("CNetClient start new socket client");

                    _socket = new Socket(AddressFamily.InterNetwork, 
                                            SocketType.Stream, ProtocolType.Tcp);
                    _socket.SetSocketOption(SocketOptionLevel.Socket, 
                                            SocketOptionName.ReuseAddress, 1);
					// A malformed ServerIp throws here, outside the inner try, so it reaches the
					// outer catch and ends the thread without retrying.
					var iep = new IPEndPoint(IPAddress.Parse(par.ServerIp), par.ServerPort);
                    _socket.Blocking = true;
                    try
                    {
                        _socket.Connect(iep);
                        // Waits up to one second for the connected socket to be writable; if it is
                        // not, this attempt is dropped and the loop retries.
                        if (_socket.Poll(1000000, SelectMode.SelectWrite))
                        {
                            _socket.Blocking = false;
                            _esocket = new SKEndPoint(_socket);
                            _esocket.OnReceive += OnEndPointReceive;
                            _esocket.OnError += OnEndPointError;
                            _esocket.TypeOfProtocol = this.TypeOfProtocol;
                            OnConnect(_esocket);
                            // Blocks this thread until the end point's read loop exits, which
                            // happens on peer close, a read error or StopEngine.
                            _esocket.StartEngine().Join();

                            // Only a still-connected end point is closed and cleared here;
                            // otherwise _esocket keeps referring to the finished one until the
                            // next connection replaces it.
                            if (_esocket.IsAvailable)
                            {
                                _esocket.Close();
                                _esocket = null;
                            }
                            OnClose();
                        }
                    }
                    catch (Exception e) 
                    {
                        HostLog.Error("CNetClient Run proc error: ", e);
                    }
                    // The socket is disposed every cycle even if Close throws; then the 5000 ms
                    // wait on _hSignal decides between reconnecting and leaving.
                    try
                    {
                        _socket.Close();
                    }
                    finally
                    {
                        _socket.Dispose();
                        _socket = null;
                    }
                } while (!_hSignal.WaitOne(5000, false));
            }
            catch (Exception e) 
            {
                HostLog.Error("Service Run error:", e);
            }
            if (_esocket != null)
            {
                _esocket.Close();
            }
            if (_socket != null)
            {
                _socket.Dispose();
            }
        }

        private void OnEndPointError(Exception obj)
        {
            OnError(obj);
        }

        private void OnEndPointReceive(string obj)
        {
            OnReceive(obj);
        }

        
    }

}
