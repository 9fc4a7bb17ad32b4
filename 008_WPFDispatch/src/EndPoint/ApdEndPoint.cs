/*
 * Wraps an ApdSocket as an IEndPoint and buffers text in both directions. A background task
 * started by the constructor reads strings from the socket, appends them to an inbound buffer and
 * signals an auto-reset event. Poll waits on that event, and Read drains the buffer. Send tags
 * JSON messages with a "_cx" field and either writes them at once or, on compressed sockets,
 * gathers them until a size limit is reached, while a periodic timer flushes whatever remains.
 * Separate locks guard the inbound buffer and the outbound buffer.
 */
using System;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using apd.Sockets;
using NLog;
using WPF_Dispatch.Interface;
using static WPF_Dispatch.CSettaggi;
using static WPF_Dispatch.CGlobalLog;

namespace WPF_Dispatch.EndPoint
{
    internal class ApdEndPoint : IEndPoint, IDisposable
    {
        private readonly ApdSocket _socket;
        private readonly EventWaitHandle _wsPoolSignal;
        private readonly Timer _twriteEvent;

        public ApdEndPoint(ApdSocket socket)
        {
            // Auto-reset, so each Set releases a single WaitOne in Poll and the event then returns
            // to unsignalled.
            _wsPoolSignal = new AutoResetEvent(false);
            _socket = socket;

            // No-op defaults let the read loop invoke the handlers even if the caller never
            // assigns them.
            OnClose = () => { };
            OnError = (x) => { };
            // Due time and period are both WsTimeSendEvent milliseconds; each tick flushes data
            // that Send left buffered.
            _twriteEvent = new Timer(OnTime, null, (int)Settaggi.WsTimeSendEvent, (int)Settaggi.WsTimeSendEvent);
            
            // Fire-and-forget read loop that lasts until the socket disconnects or a read throws.
            Task.Run(()=> HandleApdSocketAsync());

        }

        private readonly object _lkwkbuffer = new object();
        private readonly StringBuilder _extInBufferWebSock = new StringBuilder(4096);
        private readonly StringBuilder _sendBuffer = new StringBuilder((int)Settaggi.WsSendBufferSize);
        /// <summary>
        /// Guards _sendBuffer, which both Send and the timer callback touch.
        /// </summary>
        private readonly object _lk = new object();

        private void OnTime(object state)
        {
            if (!_socket.IsConnected)
                return;
            lock (_lk)
            {
                try
                {
                    if (_sendBuffer.Length <= 0)
                        return;
                    Iolog.Debug("Send time-out data to {0}:{1} {2}",_socket.RemoteEndpoint.Address, _socket.RemoteEndpoint.Port, _sendBuffer.ToString());
                    // Runs under _lk, so a concurrent Send cannot append between this write and
                    // the Clear below.
                    _socket.WriteString(_sendBuffer.ToString());
                    _sendBuffer.Clear();
                }
                catch (Exception x)
                {
                    Iolog.Error("EndPoint.Send timer event error: " + x.Message);
                }
            }
        }

        private async Task HandleApdSocketAsync()
        {
            try
            {
                while (_socket.IsConnected)
                {
                    var message = await _socket.ReadStringAsync().ConfigureAwait(false);
                    // Empty reads are dropped and do not signal Poll.
                    if (!string.IsNullOrEmpty(message))
                        WkOnMessage(message);
                }
            }
            catch (Exception ex)
            {
                OnError?.Invoke(ex);
            }
            finally
            {
                // Runs after OnError on failure and also when the loop ends because the socket
                // disconnected.
                OnClose?.Invoke();
            }
        }

        public ApdSocket Socket => _socket;

        public Action OnClose { get; set; }

        public Action<Exception> OnError { get; set; }

        /// <summary>
        /// Returns 0 on success or when the socket is disconnected (nothing is sent), and -1 if the
        /// write throws.
        /// </summary>
        public int Send(string message)
        {
            string typedmessage;

            var ind = (message.Length - 1);
            // Expects a non-empty message; one ending in '}' gets a trailing newline, e.g. {"a":1}
            // becomes {"a":1} followed by \n.
            if ((message[ind] != '\n') && (message[ind] == '}'))
                message += "\n";
            if (message.Contains("_cx"))
                typedmessage = message;
            else
                typedmessage = "{\"_cx\":1," + message.Substring(1);

            var error = 0;
            if (!_socket.IsConnected)
                return error;
            lock (_lk)
            {
                try
                {
                    _sendBuffer.Append(typedmessage);
                    // Uncompressed sockets write every message immediately; compressed ones write
                    // only once the buffer reaches WsSendBufferSize, otherwise the timer flushes
                    // it.
                    if (_socket.IsCompressed && (_sendBuffer.Length < Settaggi.WsSendBufferSize))
                    {
                        Iolog.Debug("EndPoint data buffered {0}:{1} {2}", _socket.RemoteEndpoint.Address, _socket.RemoteEndpoint.Port, _sendBuffer.ToString());
                        // not yet time to send
                    }
                    else
                    {
                        Iolog.Debug("Send data to {0}:{1} {2}", _socket.RemoteEndpoint.Address, _socket.RemoteEndpoint.Port, _sendBuffer.ToString());
                        _socket.WriteString(_sendBuffer.ToString());
                        _sendBuffer.Clear();
                    }
                }
                catch (Exception x)
                {
                    error = -1;
                    Iolog.Error("EndPoint.Send error: " + x.Message);
                }
            }
            return error;
        }

        /// <summary>
        /// Returns every message received since the last call, concatenated, or "" when none
        /// arrived.
        /// </summary>
        public string Read()
        {
            var message = "";
            lock (_lkwkbuffer)
            {
                try
                {
                    // ToString and Clear share the lock with WkOnMessage, so no message appended
                    // in between is lost.
                    if (_extInBufferWebSock.Length > 0)
                    {
                        message = _extInBufferWebSock.ToString();
                        _extInBufferWebSock.Clear();
                        Iolog.Trace("EndPoint read data from: {0} - msg: {1}", _socket.RemoteEndpoint.Address, message);
                    }
                }
                catch
                {
                }
            }
            return message;
        }

        /// <summary>
        /// mode is ignored; the call waits up to timeout ms for a receive signal. It stays true
        /// when the socket is disconnected, so callers go on to Read and get "".
        /// </summary>
        public bool Poll(int timeout, SelectMode mode)
        {
            var polled = true;
            try
            {
                if ((_socket != null) && _socket.IsConnected)
                {
                    _wsPoolSignal.WaitOne(timeout);
                    // The length is read outside _lkwkbuffer; a message arriving after the wait
                    // still reports true.
                    polled = _extInBufferWebSock.Length > 0;
                }
                else if (!_socket.IsConnected)
                {
                    Iolog.Debug("EndPoint closed, polling not available !!");
                }
            }
            catch (Exception)
            {
            }
            return polled;
        }

        public void Close()
        {
            if (!_socket.IsConnected)
                return;
            // Wakes any thread blocked in Poll before the socket closes.
            _wsPoolSignal.Set();
            _socket.Close();
        }

        public Type EndpointType => _socket.GetType();

        public bool IsAvailable => _socket.IsConnected;

        public int ReceiveBufferSize
        {
            // No buffer size is exposed for this socket type; -1 is returned and the setter is
            // ignored.
            get { return -1; }
            set { }
        }

        public int SendBufferSize
        {
            get { return -1; }
            set { }
        }

        public IPEndPoint LocaEndPoint => _socket?.LocalEndpoint;

        public IPEndPoint RemoteEndPoint => _socket?.RemoteEndpoint;

        private void WkOnMessage(string obj)
        {
            lock (_lkwkbuffer)
            {
                _extInBufferWebSock.Append(obj);
                Iolog.Log(LogLevel.Info, "EndPoint OnMessage: {0}", obj);
            }
            // Signalled after the lock is released so a waiting Poll can immediately take data
            // through Read.
            _wsPoolSignal.Set();
        }

        /// <summary>
        /// Only the event and the timer are released here; the socket is left open, and Close shuts
        /// it.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!disposing)
                return;

            _wsPoolSignal?.Dispose();
            _twriteEvent?.Dispose();
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
