using System;
using System.ComponentModel;
using System.Xml.Serialization;
using Ox.Framework.Sys;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.OxCollections;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices {
	#region ProductWebBlockEntity

	/// <summary>
	/// Models the web blocks (short and long descriptions) of a product
	/// </summary>
	[Serializable, XmlRoot("ProductWebBlock"), TypeConverter(typeof(ExpandableObjectConverter))]
	[ServiceValidator(typeof(ProductWebBlockValidator))]
	[ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
	public class ProductWebBlockEntity : ValnetiaEntity, IProductWebBlockEntity {

		/// <summary>
		/// Both blocks stay null until set, so a product with no web text serializes with these
		/// elements left out.
		/// </summary>
		private string descriptionWebBlock;
		private string longDescriptionWebBlock;

		/// <summary>
		/// Gets or sets the description web block
		/// </summary>
		public string DescriptionWebBlock { get { return descriptionWebBlock; } set { descriptionWebBlock = value; } }

		/// <summary>
		/// Gets or sets the long description web block
		/// </summary>
		public string LongDescriptionWebBlock { get { return longDescriptionWebBlock; } set { longDescriptionWebBlock = value; } }

		/// <summary>
		/// Internal constructor
		/// </summary>
		internal ProductWebBlockEntity()
			: base() {
			// Id zero marks a block that has not been stored yet.
			this.OxId = 0;
		}
	}

	#endregion
}
