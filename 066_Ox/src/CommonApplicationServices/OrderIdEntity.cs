using System;
using System.Xml.Serialization;
using System.ComponentModel;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Ressources;
using Ox.Sys.JalsaLio.Entity.Helpers;
using Ox.CommonApplicationServices.Contracts;

#pragma warning disable 1591

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Entity for the order id service.
    /// Identifies an order returned by an order list.
    /// </summary>
    [Serializable()]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("OrderId")]
    [XmlInclude(typeof(OrderEntity))]
    public class OrderIdEntity : ValnetiaEntity, IOrderIdEntity
	{
		/// <summary>Identifier of the order.</summary>
		[XmlElement(ElementName = "OxID")]
		[ServicePropertyInfos(Order = 1)]
		[OxMemberDisplayOptions(AllowGroup = false, AllowShowHide = false)]
		public override int? OxId
		{
			// Overridden only to serialize the base id as the element "OxID" and to fix its
			// display options.
			get { return base.OxId; }
			set	{ base.OxId = value; }
		}

		internal OrderIdEntity()
		{
		}
	}
}
