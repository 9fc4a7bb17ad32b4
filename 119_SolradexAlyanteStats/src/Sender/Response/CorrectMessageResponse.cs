/*
 * XML model of a successful reply. The AL root has project and release attributes and holds
 * Transport, then Communication, then a Messages list whose Message elements each carry Type,
 * Sender and Body. Body holds a Results list and Scheduling hints, and success is judged from the
 * first message's results.
 */
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;
namespace Solradex.Alyante.Stats.Sender.Response
{
    /// <summary>
    /// The AL name is what Serializer matches against the reply's root element to choose this
    /// class.
    /// </summary>
    [XmlType("AL")]
    public class CorrectMessageResponse : BaseResponse
    {
        /// <summary>
        /// Reads only the first message and has no guard, so a missing level or an empty Messages
        /// list throws here.
        /// </summary>
        public List<ResultResponse> GetResponseMessages()
        {
            return Transport.Communication.Messages[0].Body.Results;
        }
        /// <summary>
        /// True when at least one result in the first message has code 0, even if others fail:
        /// codes [3, 0] give true. A missing level or empty list throws inside the try and gives
        /// false.
        /// </summary>
        public override bool IsSuccess()
        {
            try
            {
                var res = Transport.Communication.Messages[0].Body.Results.Where(x => x.IsSuccessResult).ToList();
                if (res != null && res.Count > 0)
                {
                    return true;
                }
                return false;
            }
            catch
            {
                return false;
            }
        }

        [XmlAttribute]
        public string ProjectId { get; set; }
        [XmlAttribute]
        public string Release { get; set; }
        public TransportResponse Transport { get; set; }
    }

    public class TransportResponse
    {
        [XmlAttribute]
        public string Crypt { get; set; }
        [XmlAttribute]
        public string KeyId { get; set; }
        public CommunicationResponse Communication { get; set; }
    }

    public class CommunicationResponse
    {
        [XmlAttribute]
        public string Direction { get; set; }
        [XmlAttribute]
        public string cId { get; set; }
        [XmlAttribute]
        public string sId { get; set; }

        /// <summary>
        /// A List property with no array attributes maps to a Messages wrapper element holding one
        /// Message element per item.
        /// </summary>
        public List<MessageResponse> Messages { get; set; }
    }

    [XmlType("Message")]
    public class MessageResponse
    {
        [XmlAttribute]
        public string Id { get; set; }
        [XmlAttribute]
        public string cId { get; set; }
        [XmlAttribute]
        public string sId { get; set; }


        public TypeResponse Type { get; set; }
        public SenderResponse Sender { get; set; }
        public BodyResponse Body { get; set; }
    }

    public class TypeResponse
    {
        [XmlAttribute]
        public string Name { get; set; }
    }

    public class SenderResponse
    {
        [XmlAttribute]
        public string Type { get; set; }
    }

    public class BodyResponse
    {
        public List<ResultResponse> Results { get; set; }
        public SchedulingResponse Scheduling { get; set; }
    }

    [XmlType("Result")]
    public class ResultResponse
    {
        public const int SuccessCode = 0;
        /// <summary>
        /// Read-only, so XmlSerializer neither writes nor reads it; it is computed from Code, where
        /// 0 means success.
        /// </summary>
        public bool IsSuccessResult { get { return Code == SuccessCode; } }

        [XmlAttribute]
        public int Code { get; set; }
        [XmlAttribute]
        public string Description { get; set; }
    }

    public class SchedulingResponse
    {
        /// <summary>
        /// Both dates stay as raw attribute strings; nothing here parses them.
        /// </summary>
        [XmlAttribute]
        public string UnavailableUntilDate { get; set; }
        [XmlAttribute]
        public string SuggestedNextDate { get; set; }
    }


}
