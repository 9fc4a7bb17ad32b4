/*
 * Shapes the SendMessage bus response, deserialized from a SendMessageResponse root and exposed to
 * COM clients through its interfaces. The constructor creates an empty Status, so Status is
 * non-null after deserialization even when the response omits it.
 */
using System.Xml.Serialization;
using System.Runtime.InteropServices;

namespace SolraDex.Alyante.TSIDclient
{
	[ComVisible(true)]
	[Guid("569e376d-ff90-4162-be64-f66dca4b9903")]
	[ClassInterface(ClassInterfaceType.None)]
	[ProgId("Solradex.Alyante.TSIDclient")]
	[XmlRootAttribute(ElementName="SendMessageResponse")]
	public class SendMessageOutcome : IMessageOutcome, ISendMessageOutcome
	{
		public SendMessageOutcome()
		{
			this.Status = new SendMessageOutcomeStatus();
		}

		#region [ XmlElement ]
		[ComVisible(true)]
		[XmlElement("Status")] 
		public SendMessageOutcomeStatus Status
		{
			get; set;
		}

		[ComVisible(true)]
		[XmlElement("MessageOid")]
		public string MessageOid
		{
			get;
			set; 
		}

		#endregion
	}

	/// <summary>
	/// These properties carry no XmlElement attribute, so XmlSerializer maps them to elements named
	/// after the properties: Code, Description and Type.
	/// </summary>
	[ComVisible(true)]
	[Guid("a8b60784-dcf2-4f9e-a169-14a8cb5b5842")]
	[ClassInterface(ClassInterfaceType.None)]
	[ProgId("Solradex.Alyante.TSIDclient")]
	public class SendMessageOutcomeStatus : IVerifyStatusOutcomeStatus
	{	

		#region [ XmlElement ]
		public string Code
		{
			get; set;
		}
		public string Description
		{
			get; set;
		}
		public string Type
		{
			get; set;
		}
		#endregion

	}

}
