namespace System.Xml.Linq
{
	/// <summary>
	/// Oggetto serializzabile in un elemento XML.
	/// </summary>
	public interface IXmlSerializable
	{
		/// <summary>
		/// Builds the XML element that represents this object.
		/// </summary>
		XElement ToXml();

		/// <summary>
		/// Fills this object from an element previously built by ToXml.
		/// </summary>
		void FromXml(XElement xml);
	}
}
