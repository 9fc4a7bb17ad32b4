using System;
using System.Net.Sockets;

namespace Dispatcher.Net
{
    /// <summary>
    /// End point interface
    /// </summary>
    public interface IEndPoint
    {
        /// <summary>
        /// Invoked by end point when the connection is closed
        /// </summary>
        Action<object> OnClose { get; set; }

        /// <summary>
        /// Invoked by end point when an error occurs
        /// </summary>
        Action<Exception> OnError { get; set; }
        
        /// <summary>
        /// Send message to end point client
        /// </summary>
        /// <returns>Message sent to end point client</returns>
        /// <param name="message">Message.</param>
        int Send(string message);

        /// <summary>
        /// Read a message from end point client
        /// </summary>
        /// <returns>The message readed</returns>
        string Read();

        /// <summary>
        /// Get the status of end point.
        /// </summary>
        /// <returns>True if the end point is available to read data, 
        /// false if the end point is not available to read data</returns>
        /// <param name="timeout">Time out to check status in Microseconds</param>
        /// <param name="mode">Mode.</param>
        bool Poll(int timeout, SelectMode mode);

        /// <summary>
        /// Close endport.
        /// </summary>
        void Close();

        /// <summary>
        /// Type of end point
        /// </summary>
        TYPEOFENDPOINT EndpointType { get; }

        /// <summary>
        /// Is this end point avalaible to send and receive data?
        /// </summary>
        bool IsAvailable { get; }

        /// <summary>
        /// End point receive buffer size
        /// </summary>
        int ReceiveBufferSize { get; set; }

        /// <summary>
        /// End point send buffer size
        /// </summary>
        int SendBufferSize { get; set; }
    }

}
