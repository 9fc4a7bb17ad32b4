/*
 * Collects operation messages in a private list behind IServerResponse. Error and Url are settable
 * properties that hasError and GetUrl return unchanged, and the error flag does not depend on the
 * messages.
 */
using System.Collections.Generic;


namespace JalneTec
{
    public class ServerResponse: IServerResponse
    {

        private readonly List<string> ListMessages = new List<string>();

        public bool Error { get; set; }

        public bool hasError()
        {
            return Error;
        }

        public string Url { get; set; }

        public string GetUrl()
        {
            return Url;
        }

        public ServerResponse()
        {
        }


        public int countMessages()
        {
            return ListMessages.Count;
        }


        public string GetMessage(int index)
        {
            // An index outside 0 to countMessages() minus one throws ArgumentOutOfRangeException.
            return ListMessages[index];
        }


        public void AddMessage(string value)
        {
            ListMessages.Add(value);
        }
    }
}
