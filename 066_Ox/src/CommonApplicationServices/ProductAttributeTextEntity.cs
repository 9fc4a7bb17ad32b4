using System;
using System.ComponentModel;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.OxCollections;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices {
	#region ProductAttributeTextEntity

	/// <summary>
	/// Models a text based attribute of a product
	/// </summary>
	[Serializable, XmlRoot("AttributeText"), TypeConverter(typeof(ExpandableObjectConverter))]
	[ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
	public sealed class ProductAttributeTextEntity : BaseEntity, IProductAttributeTextEntity {

		#region LocalVariables
		string text;
		AttributeTextType type;
		#endregion

		#region Properties

		/// <summary>
		/// Gets or sets the text
		/// </summary>
		public string Text { get { return text; } set { text = value; } }

		/// <summary>
		/// Gets or sets the text's type
		/// </summary>
		[IgnoreServicePropertyInfos]
		public AttributeTextType Type { get { return type; } set { type = value; } }
		#endregion

		#region Constructors
		/// <summary>
		/// default internal constructor
		/// </summary>
		internal ProductAttributeTextEntity() : base() { }
		#endregion
	}

	#endregion
}
