/*
 * Wraps one request and one response with an Id, a message type, and sender, receiver and pipe
 * identifiers, and renders the whole object graph as JSON, including the nested request and
 * response.
 */
using System;

namespace EsbServiceCore.Message
{
    [Serializable]
    public class CHostServiceMessage
    {
        private Guid _id;
        private EMessageType _type;

        private String _strSenderId;
        private String _strReceiverId;
        private String _strPipeName;

        private CHostServiceRequest _request;
        private CHostServiceResponse _response;

        public Guid Id 
        { 
            get { return _id;}
            set { _id = value;}
        }
        public EMessageType messageType
        {
            get { return _type; }
            set { _type = value; }
        }
        public String senderId
        {
            get { return _strSenderId;}
            set { _strSenderId = value;}
        }
        public String receiverId
        {
            get { return _strReceiverId;}
            set { _strReceiverId = value;}
        }
        public String pipeName
        {
            get { return _strPipeName; }
            set { _strPipeName = value; }
        }
        public CHostServiceRequest request {
            get { return _request; }
            set { _request = value; }
        }
        public CHostServiceResponse response {
            get { return _response; }
            set { _response = value; }
        }

        /// <summary>
        /// Leaves every field at its default: Id is Guid.Empty, and the strings, request and
        /// response are null, so callers using this constructor must fill them before reading them.
        /// </summary>
        public CHostServiceMessage() { }

        /// <summary>
        /// Gives the message a new Id, an empty sender and receiver, and fresh empty request and
        /// response objects; pipeName stays null.
        /// </summary>
        public CHostServiceMessage(EMessageType type) : this()
        {
            this.Id = Guid.NewGuid();
            this.messageType = type;

            this.senderId = "";
            this.receiverId = "";

            this.request = new CHostServiceRequest();
            this.response = new CHostServiceResponse();
        }



        /// <summary>
        /// Applies the same global fastJSON settings as the other message classes before
        /// serializing, so field names come out in lower case with underscores, such as sender_id.
        /// </summary>
        public string ToJSon()
        {
            fastJSON.JSON.Parameters.ShowReadOnlyProperties = true;
            fastJSON.JSON.Parameters.UseExtensions = false;
            fastJSON.JSON.Parameters.UseValuesOfEnums = true;
            fastJSON.JSON.Parameters.NamingConvention = fastJSON.NamingConvention.LowerCaseUnderscore;

            return fastJSON.JSON.ToJSON(this);
        }
    }
}
