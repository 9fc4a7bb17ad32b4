using System;
using System.Net;
using System.Net.Sockets;

namespace WPF_Dispatch.Interface
{
    /// <summary>A client connection of the dispatcher as the pipes use it (ApdEndPoint over an apd socket).</summary>
    internal interface IEndPoint
    {
        Action OnClose { get; set; }
        Action<Exception> OnError { get; set; }

        /// <summary>0 when sent (or when the connection is gone), -1 on an error.</summary>
        int Send(string message);

        /// <summary>Everything received since the last Read, or "".</summary>
        string Read();

        /// <summary>Waits up to timeout milliseconds for data; true when there is some to read.</summary>
        bool Poll(int timeout, SelectMode mode);

        void Close();
        Type EndpointType { get; }
        bool IsAvailable { get; }
        int ReceiveBufferSize { get; set; }
        int SendBufferSize { get; set; }
        IPEndPoint LocaEndPoint { get; }
        IPEndPoint RemoteEndPoint { get; }
    }
}
