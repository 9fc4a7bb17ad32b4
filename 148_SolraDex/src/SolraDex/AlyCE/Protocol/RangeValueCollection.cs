#region

using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.Xml.Linq;

#endregion

namespace SolraDex.AlyCE.Protocol
{
	/// <summary>
	/// Lista di valori di picklist.
	/// </summary>
	[CollectionDataContract]
	public class RangeValueCollection : List<RangeValueItem>, IXmlSerializable
	{
		/// <summary>
		/// Nome della lista
		/// </summary>
		[DataMember]
		public string Name
		{
			get;
			set;
		}

		/// <summary>
		/// Nome del componente da richiamare per gestire eventuale picklist estesa
		/// </summary>
		[DataMember]
		public string ComponentName
		{
			get;
			set;
		}

		/// <summary>
		/// Elemento di default
		/// </summary>
		[DataMember]
		public RangeValueItem DefaultItem
		{
			get;
			set;
		}

		/// <summary>
		/// Tipo di dato ammesso dalla lista
		/// </summary>
		[DataMember]
		public RangeValueType ValueType
		{
			get;
			set;
		}

		/// <summary>
		/// Restituisce un elemento della lista in base al Value.
		/// </summary>
		/// <param name="rangeValue">Valore da cercare</param>
		/// <returns>Elemento trovato, altrimenti null</returns>
		public RangeValueItem FindByRangeValue(string rangeValue)
		{
			// Linear search returning the first match; duplicate values hide later items.
			return this.FirstOrDefault(r => r.Value == rangeValue);
		}

		public XElement ToXml()
		{
			// Version is written but FromXml never reads it.
			XElement xml = new XElement("RangeValueCollection", new XAttribute("Version", 1));
			xml.SetAttributeValue("Name", Name);
			xml.SetAttributeValue("ComponentName", ComponentName);
			xml.SetAttributeValue("ValueType", ValueType);
			if (DefaultItem != null)
				xml.SetAttributeValue("DefaultItemCode", string.Empty + DefaultItem.Value);
			foreach (var item in this)
			{
				XElement itemXml = new XElement("RangeValueItem");
				// A null value or description leaves the attribute out, so it reads back as null.
				itemXml.SetAttribute("Value", item.Value);
				itemXml.SetAttribute("Description", item.Description);
				xml.Add(itemXml);
			}
			return xml;
		}

		public void FromXml(XElement xml)
		{
			// Properties are overwritten but existing items are kept, so calling this on a filled
			// collection appends.
			Name = xml.GetAttribute("Name");
			ComponentName = xml.GetAttribute("ComponentName");
			ValueType = xml.GetEnumAttribute<RangeValueType>("ValueType");
			string defaultItemCode = xml.GetAttribute("DefaultItemCode");
			foreach (XElement itemXml in xml.Elements("RangeValueItem"))
			{
				RangeValueItem item = new RangeValueItem();
				item.Value = itemXml.GetAttribute("Value");
				item.Description = itemXml.GetAttribute("Description");
				Add(item);
				// Matching by value picks the last item with the default's value; a missing
				// DefaultItemCode leaves DefaultItem untouched.
				if (string.Equals(item.Value, defaultItemCode))
					DefaultItem = item;
			}
		}

	}

}
