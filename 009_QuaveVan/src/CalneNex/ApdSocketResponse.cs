using System;
using QuaveVan.Interface;

namespace QuaveVan.CalneNex
{
    /// <summary>
    /// Socket response class
    /// </summary>
    internal class APDSocketResponse
    {
        /// <summary>
        /// Callback extender, this delegate is triggered if the response is used asynchronously
        /// </summary>
        /// <param name="response"></param>
        public delegate APDSocketResponse ResponseCallback(APDSocketResponse response);

        /// <summary>
        /// The callback
        /// </summary>
        public ResponseCallback Callback;

        /// <summary>
        /// The endpoint associated with this response
        /// </summary>
        public IEndPoint EndPoint;

        /// <summary>
        /// ID of this response
        /// </summary>
        public int ID;

        /// <summary>
        /// Resposnses are queued using this datafield
        /// </summary>
        public DateTime TimeQueued;

        /// <summary>
        /// The reponse to send
        /// </summary>
        public string Response;
    }
}
