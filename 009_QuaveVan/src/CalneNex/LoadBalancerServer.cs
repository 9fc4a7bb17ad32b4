/*
 * Serves one client connection as a loop of JSON requests. Start repeatedly polls the endpoint,
 * reads the buffered text, wraps it in braces and parses it as one JSON object. It hands the
 * object to the first module in Global.ModuleList whose key is a property of it, then sends that
 * module's reply back. Unparsable input is answered with error -1000, and unmatched commands with
 * -1001. Dispose cancels the token that the loop checks and closes the socket.
 */
using System;
using System.Collections.Concurrent;
using System.Linq;
using System.Net.Sockets;
using System.Runtime.Serialization.Json;
using System.Threading;
using System.Threading.Tasks;
using apd.Sockets;
using apd.Sockets.Websocket;
using QuaveVan.Endpoint;
using QuaveVan.Interface;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace QuaveVan.CalneNex
{
    internal class LoadBalancerServer : IDisposable
    {
        /// <summary>
        /// Static, so it is shared by all instances; each Start overwrites it with its own
        /// endpoint.
        /// </summary>
        private static IEndPoint _processedWebSocketTime;
        private APDSocketMessagePool _apdSocketMessagePool;
        private IEndPoint _socket;
        private DateTime _requestStart;
        /// <summary>
        /// Taken from the first matching request that carries an "id" and reused in every later
        /// error response on this connection.
        /// </summary>
        private string _id;

        public LoadBalancerServer(IEndPoint ipclient)
        {
            _socket = ipclient;
            CancellationTokenSource = new CancellationTokenSource();
            cancellationToken = CancellationTokenSource.Token;
        }

        /// <summary>
        /// ipclient is only passed through to the modules; the connection itself is the endpoint
        /// given to the constructor.
        /// </summary>
        public async Task Start(object ipclient)
        {
            var modulecounter = 0;
            _processedWebSocketTime = _socket;

            _apdSocketMessagePool = new APDSocketMessagePool();
            while (_socket.IsAvailable && !cancellationToken.IsCancellationRequested)
            {
                // Waits up to 20 ms for input; when nothing arrives the loop sleeps 50 ms before
                // checking again.
                if (_socket.Poll(20, SelectMode.SelectRead))
                {
                    var socketString = _socket.Read();
                    // Read can return an empty string even after a successful poll; then nothing
                    // is dispatched.
                    if (socketString != "")
                    {
                        var jmessage = socketString;
                        // The text is expected to be object members without outer braces:
                        // "k":{"p":1} becomes {"k":{"p":1}}.
                        jmessage = @"{" + jmessage.Replace("}{", "},{") + @"}";
                        JObject qrequest = null;
                        try
                        {
                            qrequest = JObject.Parse(jmessage);
                        }
                        catch (Exception ex)
                        {
                            var errormessage = $"{DateTime.Now} Error extracting RPC json string from socket: {ex.Message}";
                            HostLog.Error(errormessage);
                            // Send returns -1 on failure and is retried: counter goes 0 through 6,
                            // so after the seventh failed send the socket is closed and
                            // IsAvailable ends the loop.
                            var jres = SocketResponseJSon(-1000, ex.Message);
                            int counter = 0;
                            while (_socket.Send(jres) == -1)
                            {
                                if (counter > 5)
                                {
                                    _socket.Close();
                                    break;
                                }
                                counter++;
                            }
                            continue;
                        }
                        JToken ret;
                        // Modules are tried in list order and the first key found wins.
                        modulecounter = 0;
                        var modules = Global.ModuleList;
                        while (modulecounter < modules.Count)
                        {
                            // Waits up to 2 ms per module checked, less if cancelled; with N
                            // modules a request can take up to 2N ms before dispatch, and
                            // cancellation does not leave this loop.
                            cancellationToken.WaitHandle.WaitOne(2);
                            if (qrequest.TryGetValue(modules[modulecounter].key, out ret))
                            {
                                _requestStart = DateTime.Now;
                                // The id is captured only once per connection; ids in later
                                // requests are ignored.
                                if (_id == null)
                                {
                                    if (qrequest.TryGetValue("id", out ret))
                                    {
                                        _id = ret.Value<string>();
                                    }
                                }
                                HostLog.Info($"{DateTime.Now} RPC start request {modules[modulecounter].key}");
                                // The module's returned string is sent as is; the send result is
                                // not checked.
                                _socket.Send(modules[modulecounter].Start(qrequest, ipclient, _apdSocketMessagePool));
                                HostLog.Info($"{DateTime.Now} RPC finished request {modules[modulecounter].key}");
                                break;
                            }
                            modulecounter++;
                        }
                        // The break leaves modulecounter below Count, so it reaches Count only
                        // when no module key matched.
                        if (modulecounter >= Global.ModuleList.Count)
                        {
                            string errormessage = $"{DateTime.Now} Error RPC session unsupported command, module {qrequest} not found";
                            HostLog.Info(errormessage);
                            var jres = SocketResponseJSon(-1001, errormessage);
                            _socket.Send(jres);
                        }
                    }
                }
                else
                {
                    Thread.Sleep(50);
                }	
            }
            // cancellationToken comes from the token source created in the constructor, so this
            // wait delays by at most 2 ms.
            cancellationToken.WaitHandle.WaitOne(2);
            // A loop ended by cancellation while the peer is still connected skips this close;
            // Dispose closes that socket.
            if (_socket != null && !_socket.IsAvailable)
            {
                _socket.Close();
                HostLog.Info($"Peer connection closed {IpClient.RemoteEndPoint}");
            }
        }

        internal CancellationTokenSource CancellationTokenSource { get; private set; }

        internal CancellationToken cancellationToken { get; private set; }

        internal IPClient IpClient { get; set; }

        /// <summary>
        /// Error response object
        /// </summary>
        /// <param name="code">Return error code</param>
        /// <param name="message">Return error message</param>
        /// <param name="name">Name of the response member</param>
        /// <returns></returns>
        private string SocketResponseJSon(int code, string message, string name = "error")
        {
            // Produces {"jsonrpc":"2.0","result":{"error":{"id","code","message","time"},"id"}}.
            // time is milliseconds since the last dispatch; before any dispatch _requestStart is
            // DateTime.MinValue, so it is very large. A null _id is written as JSON null.
            var jres = new JObject();
            var jret = new JObject();
            var errorJson = new JObject();
            errorJson.Add("id", _id);
            errorJson.Add("code", code);
            errorJson.Add("message", message);
            errorJson.Add("time", (DateTime.Now - _requestStart).TotalMilliseconds);
            jret.Add(name, errorJson);
            jres.Add("jsonrpc", "2.0");
            jret.Add("id", _id);
            jres.Add("result", jret);
            return jres.ToString();
        }

        #region IDisposable Support
        private bool _disposedValue; // to detect redundant calls

        /// <summary>
        /// The token is cancelled even when called with disposing false, but the socket is closed
        /// only when disposing is true; any later call does nothing.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!_disposedValue)
            {
                CancellationTokenSource?.Cancel();
                if (disposing)
                {
                    _socket?.Close();
                }
                _disposedValue = true;
            }
        }

        /// Dispose
        public void Dispose()
        {
            Dispose(true);
        }
        #endregion
    }
}
