/*
 * Defines the AL body of a statistics message and its transport header. ErpData and
 * StatisticalErpData each create their child when constructed, down to a TransportInfo that
 * creates the CommunicationInfo holding the messages. The transport starts with Crypt None, KeyId
 * "empty", and "Default" key and block sizes.
 */
using System.Xml.Serialization;
using System.Xml.Schema;
using System.Xml;

namespace Solradex.Alyante.Stats
{
	[XmlType("data")]
	public class ErpData 
	{
		#region Public Constructors
		public ErpData()
		{
			StatContent = new StatisticalErpData();
		}
		#endregion

		#region Public Properies
        [XmlElement("AL")]
        public StatisticalErpData StatContent { get; set; }
		#endregion
	}

    [XmlType("AL")]
    public class StatisticalErpData
    {
        /// <summary>
        /// Placeholder text for unknown values. The constructors across these classes assign the
        /// same "?" literal directly rather than this constant.
        /// </summary>
        public const string StatEmptyValue = "?";

        #region Public Constructors
        public StatisticalErpData()
        {
            // Fixed defaults written as the ProjectId and Release attributes unless a caller
            // overrides them.
            ProjectId = "2";
            Release = "1.6";
            Transport = new TransportInfo();
        }
        #endregion
                
        #region Public Properies

        [XmlAttribute()]
        public string ProjectId { get; set; }

        [XmlAttribute()]
        public string Release { get; set; }

        public TransportInfo Transport { get; set; }
        #endregion
    }


    public class TransportInfo
    {
        #region Constructor
        public TransportInfo()
        {
            Crypt = CryptMode.None;
            KeyId = "empty";
            KeySize = "Default";
            BlockSize = "Default";
            Communication = new CommunicationInfo();
        }
        #endregion

        #region Public Properies

        /// <summary>
        /// Written as the enum member's name. The constructor picks None, the first member.
        /// </summary>
        [XmlAttribute()]
        public CryptMode Crypt { get; set; } // None, AES, RSA

        [XmlAttribute()]
        public string KeyId { get; set; }

        [XmlAttribute()]
        public string KeySize { get; set; }

        [XmlAttribute()]
        public string BlockSize { get; set; }

        public CommunicationInfo Communication { get; set; }
        #endregion

        #region Enums

        public enum CryptMode { None, AES, RSA };

        #endregion
    }
}
