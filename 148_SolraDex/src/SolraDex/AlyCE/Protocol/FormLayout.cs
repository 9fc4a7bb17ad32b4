using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Protocol
{
	/// <summary>
	/// A saved form layout: the XML UI definition (XmlDef) of one form (FormName) of a component
	/// (ComponentName), read from the metadata, with its id and the kind of view model it is for.
	/// </summary>
	[DataContract]
	public class FormLayout
	{
		[DataMember]
		public int Id { get; set; }

		[DataMember]
		public string ComponentName { get; set; }

		[DataMember]
		public string FormName { get; set; }

		[DataMember]
		public string XmlDef { get; set; }

		/// <summary>
		/// The kind of view model the form is built for.
		/// </summary>
		[DataMember]
		public string ViewModelType { get; set; }
	}
}
