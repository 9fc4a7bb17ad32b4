/*
 * RdpToJs is a flat snapshot of an RdpSession for JSON output, and RdpSessionPool is the FIFO
 * queue that holds free sessions. The snapshot takes the server address from the session's Rdpser,
 * or from the configured RdpServer with each '@' turned into ':'. It lists one Desktop entry per
 * pipe in the session's Wta. RdpSessionPool locks its inner queue in every method that changes or
 * reads out items.
 */
using System;
using Newtonsoft.Json;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace WPF_Dispatch
{
    struct RdpToJs
    {
        public string Rdpserver;
        public string Tplogin;
        public string Tpclient;
        public string Tpsessionid;
        public string Rdpgui;
        public int Numwa;
        public string Wtsid;
        public PipeJs[] Desktop;

        public RdpToJs(RdpSession obj)
        {
            if (obj.Rdpser != null)
                Rdpserver = $"{obj.Rdpser.IPServer}:{obj.Rdpser.PortServer}";
            else
                Rdpserver = CSettaggi.Settaggi.RdpServer.Replace("@", ":");
            Tplogin = "";
            Tpclient = "";
            Tpsessionid = "";
            // The D format writes the Guid as 32 hex digits in hyphen-separated groups.
            Rdpgui = obj.NumLocId.ToString("D");
            Numwa = obj.NumClientWa;
            Wtsid = obj.WtsSessionId;
            Desktop = new PipeJs[obj.Wta.Count];
            var i = 0;
            // Tplogin, Tpclient and Tpsessionid end up holding the values of the last pipe
            // enumerated. With no pipes they stay empty strings and Desktop has length 0.
            foreach (object item in obj.Wta.Values)
            {
                var pipe = item as TranPipe;
                Tplogin = pipe.TpLogin;
                Tpclient = pipe.TpClient;
                Tpsessionid = pipe.SessionId;
                Desktop[i].Name = pipe.Name;
                Desktop[i].Wrkareaid = pipe.WorkareaId;
                i++;
            }
        }
    }

    class RdpSessionPool
    {
        private Queue<RdpSession> _mPool;


        public RdpSessionPool(int capacity)
        {
            _mPool = new Queue<RdpSession>(capacity);
        }

        public void Push(RdpSession item)
        {
            if (item == null)
            {
                throw new System.ArgumentNullException("Items added to a RdpSessionPool cannot be null");
            }
            lock (_mPool)
            {
                _mPool.Enqueue(item);
            }
        }

        public RdpSession Pop()
        {
            lock (_mPool)
            {
                // Dequeue throws InvalidOperationException on an empty queue, so callers check
                // Count first, as StartProgram does.
                return _mPool.Dequeue();
            }
        }  

        public int Count => _mPool.Count;

        public void Clear()
        {
            lock (_mPool)
            {
                _mPool.Clear();
            }
        }

        /// <summary>
        /// Queue has no Remove, so the queue is rebuilt from a list without rdp, keeping the other
        /// items in order. List.Remove drops only the first occurrence, so a session queued twice
        /// is left in once.
        /// </summary>
        internal void Remove(RdpSession rdp)
        {
            lock (_mPool)
            {
                if (_mPool.Contains(rdp))
                {
                    var lst = _mPool.ToList();
                    lst.Remove(rdp);
                    _mPool.Clear();
                    foreach (var s in lst)
                        _mPool.Enqueue(s);
                }
            }
        }
    }
}
