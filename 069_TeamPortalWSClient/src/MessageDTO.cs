/*
 * One message to send: ID, subject, body and recipients; the constructor creates the empty
 * recipient list so rows can be added straight away.
 */
using System.Collections.Generic;

namespace TeamPortalWSClient
{
    public class MessageDTO
    {
        public bool? Esito { get; set; }
        public MessageDTO()
        {
            Destinatari = new List<string>();
        }
        public int ID { get; set; }
        public List<string> Destinatari { get; set; }
        public string Oggetto { get; set; }
        public string Corpo { get; set; }
    }
}
