using System;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using QuaveVan.Interface;
using apd.Sockets;

namespace QuaveVan.Endpoint
{
    /// <summary>
    /// Endpoint wrapper for apd.Sockets.ApdSocket.
    /// </summary>
    public class ApdEndPoint : IEndPoint, IDisposable
    {
        private readonly ApdSocket _socket;
        private readonly object               _lkwkbuffer = new object();
        private readonly StringBuilder        _extInBufferWebSock = new StringBuilder(8192);
        private readonly StringBuilder        _sendBuffer         = new StringBuilder(8192);
        private readonly EventWaitHandle      _wsPoolSignal;
        private readonly object               _lk = new object();
        private readonly Timer                _twriteEvent;
        private readonly CancellationTokenSource _cancellationToken;
        private bool _disposed;

        /// <summary>
        /// Size of the receive buffer
        /// </summary>
        public int ReceiveBufferSize { get; set; } = 1024*64; //64k

        /// <summary>
        /// Size of the send buffer
        /// </summary>
        public int SendBufferSize { get; set; } = 1024 * 64; //64k

        /// <summary>
        /// Handlers start as no-ops so they can be invoked before a caller assigns them.
        /// </summary>
        private ApdEndPoint()
        {
            _wsPoolSignal           = new AutoResetEvent(false);
            _cancellationToken      = new CancellationTokenSource();
            OnClose                 = () => {};
            OnError                 = x => {};
            OnMessage               = x => {};
            // Created with a due time of -1, so the timer stays disabled until changed.
            _twriteEvent       = new Timer(OnTime, null, -1, Timeout.Infinite);
        }

        /// <summary>
        /// Contructor, inititalise the endpoint with a PlainSocket
        /// </summary>
        /// <param name="socket">The socket used by the endpoint.</param>
        public ApdEndPoint(ApdSocket socket):this()
        {
            _socket = socket;
            // The receive loop runs on the thread pool for the endpoint's whole lifetime and ends
            // on disconnect or cancellation.
            Task.Run(() => HandleApdSocketAsync(_cancellationToken.Token));
        }

        private void OnTime(object state)
        {
            // Shares _lk with Send so buffered and direct writes never interleave.
            if (!_socket.IsConnected) return;
            lock (_lk)
            {
                try
                {
                    if (_sendBuffer.Length <= 0) return;
                    HostLog.Info($"{DateTime.Now} Send time-out buffered data to client ({_sendBuffer.Length})");
                    // The write is not awaited; the buffer is cleared right after it is started.
                    _socket.WriteStringAsync(_sendBuffer.ToString(), _cancellationToken.Token).ConfigureAwait(false);
                    _sendBuffer.Clear();
                }
                catch
                {
                    // ignored
                }
            }
        }

        /// <summary>
        /// Async receive loop for Plain socket
        /// </summary>
        /// <param name="cancellationToken"></param>
        /// <returns></returns>
        private async Task HandleApdSocketAsync(CancellationToken cancellationToken)
        {
            try
            {
                // The one millisecond wait both checks for cancellation and throttles the loop.
                while (_socket.IsConnected && !cancellationToken.WaitHandle.WaitOne(1))
                {
                    var message = await _socket.ReadStringAsync(cancellationToken).ConfigureAwait(false);
                    // Empty reads are dropped so that Poll is not woken without data.
                    if (!string.IsNullOrEmpty(message)) WkOnMessage(message);
                }
            }
            catch (Exception ex)
            {
                OnError?.Invoke(ex);
            }
            finally
            {
                // OnClose runs on every exit from the loop, whether it ended normally or with an
                // error.
                OnClose?.Invoke();
            }
        }

        /// <summary>
        /// The PlainSocket instance used by this endpoint
        /// </summary>
        public ApdSocket Socket => _socket;

        /// <summary>
        /// Event OnClose
        /// </summary>
        public Action OnClose { get; set; }

        /// <summary>
        /// Event OnError
        /// </summary>
        public Action<Exception> OnError { get; set; }

        /// <summary>
        /// Event OnMessage
        /// </summary>
        public Action<string> OnMessage { get; set; }

        /// <summary>
        /// Returns 0 after a successful write or when the socket is disconnected, and -1 if the
        /// write throws.
        /// </summary>
        public int Send(string message)
        {
            var ret = 0;
            if (!_socket.IsConnected) return ret;
            lock (_lk)
            {
                try
                {
                    HostLog.Info($"{DateTime.Now} Send buffered data to client ({message})");
                    _socket.WriteString(message);
                }
                catch (Exception)
                {
                    ret = -1;
                }
            }
            return ret;
        }

        /// <summary>
        /// Read from the PlainSocket
        /// </summary>
        /// <returns>String</returns>
        public string Read()
        {
            var ret = "";
            lock (_lkwkbuffer)
            {
                try
                {
                    // Read drains the whole inbound buffer at once, so messages that arrived
                    // together come back concatenated.
                    if (_extInBufferWebSock.Length <= 0) return ret;
                    ret = _extInBufferWebSock.ToString();
                    _extInBufferWebSock.Clear();
                }
                catch
                {
                    // ignored
                }
            }
            return ret;
        }
        
        /// <summary>
        /// Poll the socket
        /// </summary>
        /// <param name="timeout">Timeout value</param>
        /// <param name="mode">Socket mode</param>
        /// <returns></returns>
        public bool Poll(int timeout, SelectMode mode)
        {
            var ret = true;
            try
            {
                if (_socket != null && _socket.IsConnected)
                {
                    // Waits up to timeout milliseconds for new data or for cancellation; the
                    // auto-reset event clears itself once it releases this wait.
                    WaitHandle.WaitAny(new WaitHandle[] { _wsPoolSignal, _cancellationToken.Token.WaitHandle }, timeout);
                    // Returns true when the socket is null or disconnected, so callers must check
                    // IsAvailable as well.
                    ret = _extInBufferWebSock.Length > 0;
                }
                else if (_socket != null && !_socket.IsConnected)
                {
                    //*** if no host connection server will loop all the time!
                }
            }
            catch (Exception)
            {
                // ignored
            }
            return ret;
        }

        /// <summary>
        /// Public close method, calls Dispose
        /// </summary>
        public void Close()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Endpoint type
        /// </summary>
        public Type EndpointType => _socket.GetType();

        /// <summary>
        /// Endpoint is availibale for new sessions
        /// </summary>
        public bool IsAvailable => _socket.IsConnected;

        /// <summary>
        /// Returns IP address and port number of the local machine
        /// </summary>
        public IPEndPoint LocaEndPoint => _socket?.LocalEndpoint;

        /// <summary>
        /// Returns IP address and port number of the remote machine
        /// </summary>
        public IPEndPoint RemoteEndPoint => _socket?.RemoteEndpoint;

        /// <summary>
        /// Add string from PlainSocket to string buffer
        /// </summary>
        /// <param name="obj">input dat</param>
        private void WkOnMessage(string obj)
        {
            lock (_lkwkbuffer)
            {
                try{ _extInBufferWebSock.Append(obj); }
                catch (Exception){}
            }
            // Signalled outside the lock so a Poll waiter can take the buffer lock at once.
            _wsPoolSignal.Set();
        }

        /// <summary>
        /// Dispose this object
        /// </summary>
        /// <param name="disposing"></param>
        protected virtual void Dispose(bool disposing)
        {
            if (_disposed) return;
            if (disposing)
            {
                try
                {
                    // Cancellation and the signal come before Close so the receive loop and Poll
                    // waiters can leave.
                    if (_socket != null && _socket.IsConnected)
                    {
                        _cancellationToken?.Cancel();
                        _wsPoolSignal?.Set();
                        _socket.Close();
                    }
                }
                finally
                {
                    // Handles are disposed even when closing throws.
                    _wsPoolSignal?.Dispose();
                    _twriteEvent?.Dispose();
                    _cancellationToken?.Dispose();
                    _socket?.Dispose();
                }
            }
            _disposed = true;
        }

        public void Dispose()
        {
            Close();
        }
    }
}
