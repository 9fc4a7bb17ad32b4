using System;
using System.Net;
using System.Net.Sockets;

namespace QuaveVan.Interface
{
    /// <summary>
    /// Repersents a Load Balancer Endpoint, Client endpoints should implement this interface
    /// </summary>
    internal interface IEndPoint
    {
        /// <summary>
        /// Event OnClose
        /// </summary>
        Action OnClose { get; set; }

        /// <summary>
        /// Event OnError
        /// </summary>
        Action<Exception> OnError { get; set; }

        /// <summary>
        /// Send a string to the client endpoint using plain text
        /// </summary>
        /// <param name="message">The string of data to send to the client.</param>
        /// <returns>0 if the write is successful, -1 for an error.</returns>
        int Send(string message);

        /// <summary>
        /// Read a string from the client endpoint using plain text
        /// </summary>
        /// <returns>Return the string read</returns>
        string Read();

        /// <summary>
        /// Poll for data
        /// </summary>
        /// <param name="timeout">Time to wait for poll for data in milli seconds</param>
        /// <param name="mode">Not used, required by .net System.Net.Socket</param>
        /// <returns>Returns true if data; else false</returns>
        bool Poll(int timeout, SelectMode mode);

        /// <summary>
        /// Close and dispose the endpoint.
        /// </summary>
        void Close();

        /// <summary>
        /// Return the endpoint type
        /// </summary>
        Type EndpointType { get; }

        /// <summary>
        /// Return the availibity. True if data can be sent; otherwise false
        /// </summary>
        bool IsAvailable { get; }

        /// <summary>
        /// Gets or sets the receive buffer size.
        /// </summary>
        int ReceiveBufferSize { get; set; }

        /// <summary>
        /// Gets or sets the send buffer size.
        /// </summary>
        int SendBufferSize { get; set; }

        /// <summary>
        /// Return the local IPeer address and port
        /// </summary>
        IPEndPoint LocaEndPoint { get; }

        /// <summary>
        /// Return the remote IPeer address and port
        /// </summary>
        IPEndPoint RemoteEndPoint { get; }

    }
}
