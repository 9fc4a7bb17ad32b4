using System;
using System.Xml.Serialization;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.OxCollections;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.CommonApplicationServices.Contracts;



namespace Ox.CommonApplicationServices {
	#region ProductAttributesEntity
	/// <summary>
	/// Provides access to all feasable attributes of an item
	/// </summary>
	[Serializable, XmlRoot("ProductAttributes")]
	[ServiceValidator(typeof(ProductAttributesValidator))]
	[ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
	public class ProductAttributesEntity : ProductIdEntity, IProductAttributesEntity {

		/// <summary>
		/// This entity owns the three attribute objects and frees them on dispose. An object passed
		/// to a setter becomes owned as well and is freed with it.
		/// </summary>
		ProductAttributeTextEntity textAttribute;
		ProductMultipleAttributeEntity multipleAttribute1;
		ProductMultipleAttributeEntity multipleAttribute2;

		/// <summary>
		/// Frees up all ressources
		/// </summary>
		protected override void ExpliciteDispose() {
			// The base dispose runs in the finally block, so it still runs if freeing one of the
			// attributes throws. In that case the attributes after the failing one are not freed.
			try {
				ClassUtils.FreeAndNull(ref multipleAttribute1);
				ClassUtils.FreeAndNull(ref multipleAttribute2);
				ClassUtils.FreeAndNull(ref textAttribute);
			}
			finally {
				base.ExpliciteDispose();
			}
		}

		/// <summary>
		/// Used to manage a text attribute of a product
		/// </summary>
		public ProductAttributeTextEntity TextAttribute { get { return textAttribute; } set { textAttribute = value; } }

		/// <summary>
		/// Used to manage a multiple attribute of a product
		/// </summary>
		public ProductMultipleAttributeEntity MultipleAttribute1 { get { return multipleAttribute1; } set { multipleAttribute1 = value; } }

		/// <summary>
		/// Used to manage a multiple attribute of a product
		/// </summary>
		public ProductMultipleAttributeEntity MultipleAttribute2 { get { return multipleAttribute2; } set { multipleAttribute2 = value; } }

		/// <summary>
		/// Default internal constructor
		/// </summary>
		internal ProductAttributesEntity() : base() {
			// All three attributes are created up front, so on a fresh instance they are never
			// null.
			textAttribute = new ProductAttributeTextEntity();
			multipleAttribute1 = new ProductMultipleAttributeEntity();
			multipleAttribute2 = new ProductMultipleAttributeEntity();
		}

		/// <summary>
		/// The interface setters cast to the concrete types, so other implementations of the
		/// interfaces throw InvalidCastException.
		/// </summary>
		IProductMultipleAttributeEntity IProductAttributesEntity.MultipleAttribute1 {
			get { return multipleAttribute1; }
			set { multipleAttribute1 = (ProductMultipleAttributeEntity)value; }
		}
		IProductMultipleAttributeEntity IProductAttributesEntity.MultipleAttribute2 {
			get { return multipleAttribute2; }
			set { multipleAttribute2 = (ProductMultipleAttributeEntity)value; }
		}
		IProductAttributeTextEntity IProductAttributesEntity.TextAttribute {
			get { return textAttribute; }
			set { textAttribute = (ProductAttributeTextEntity)value; }
		}
	}

	#endregion
}
