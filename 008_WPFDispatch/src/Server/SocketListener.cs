using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using apd.Sockets;
using Newtonsoft.Json.Linq;

namespace WPF_Dispatch.Server
{
    internal delegate void ServerSessionHandler(object sender);

    internal delegate void ServerDataHandler(object sender, string message);

    internal delegate void ServerErrorHandler(object sender, ErrorCode code, string message);

    internal delegate void ServerConnectHandler(object sender, ref bool cancel);

    /// <summary>
    /// The pipe's internal server: the program that the pipe starts connects here (the port is part of
    /// the pipe's name). Its messages go to the pipe (OnDataEvent), except the notifications
    /// {"action":"system","sub":"notify","code":"StopCommand|EnableCommand|StartOperation|EndOperation","handle":...}
    /// that come as OnError with the matching ErrorCode; SendRequest writes to the program.
    /// </summary>
    internal class SocketListener : IDisposable
    {
        private readonly object _owner;
        private readonly ApdPipeListener _listener;
        private readonly List<ApdSocket> _clients = new List<ApdSocket>();

        public event ServerSessionHandler OnCloseSession;
        public event ServerDataHandler OnDataEvent;
        public event ServerErrorHandler OnError;
        /// <summary>A program connects (sender: its socket); it is refused unless a handler clears cancel.</summary>
        public event ServerConnectHandler OnConnectSession;

        public SocketListener(object owner, SocketListenerSettings settings)
        {
            _owner = owner;
            _listener = new ApdPipeListener(settings.LocalEndPoint);
            _listener.OnConnect += OnConnect;
            _listener.Start();
        }

        public int LocalPort
        {
            get { return _listener.LocalEndPoint.Port; }
        }

        public bool EnableCacheImage { get; set; }

        /// <summary>The process and the connection (session-workarea) the pipe serves.</summary>
        public string procID { get; set; }

        public string IDConnessione { get; set; }

        public void SendRequest(string message)
        {
            List<ApdSocket> clients;
            lock (_clients) clients = _clients.ToList();
            foreach (var client in clients.Where(c => c.IsConnected))
                client.WriteString(message);
        }

        public void CloseClients(bool notify)
        {
            List<ApdSocket> clients;
            lock (_clients)
            {
                clients = _clients.ToList();
                _clients.Clear();
            }
            foreach (var client in clients)
            {
                if (notify && client.IsConnected) client.WriteString("{\"action\":\"bye\"}\n");
                client.Close();
            }
        }

        public void StopSession()
        {
            _listener.Stop();
            CloseClients(false);
        }

        public void Dispose()
        {
            _listener.Dispose();
        }

        private void OnConnect(ApdSocket socket)
        {
            var cancel = true;
            OnConnectSession?.Invoke(socket, ref cancel);
            if (cancel)
            {
                socket.Close();
                return;
            }
            lock (_clients) _clients.Add(socket);
            Task.Run(() => Read(socket));
        }

        private async Task Read(ApdSocket socket)
        {
            try
            {
                while (socket.IsConnected)
                {
                    var message = await socket.ReadStringAsync().ConfigureAwait(false);
                    if (message == null) break;
                    if (!Notification(message)) OnDataEvent?.Invoke(_owner, message);
                }
            }
            catch (Exception ex)
            {
                OnError?.Invoke(_owner, ErrorCode.Generic, ex.Message);
            }
            lock (_clients) _clients.Remove(socket);
            OnCloseSession?.Invoke(_owner);
        }

        private bool Notification(string message)
        {
            try
            {
                var json = JObject.Parse(message);
                if ((string)json["action"] != "system" || (string)json["sub"] != "notify") return false;
                ErrorCode code;
                if (!Enum.TryParse("Notify" + (string)json["code"], true, out code)) return false;
                OnError?.Invoke(_owner, code, (string)json["handle"]);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }
    }
}
