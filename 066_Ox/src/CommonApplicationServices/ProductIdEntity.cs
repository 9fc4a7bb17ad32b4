/*
 * Holds the identifying data of a product: SKU, language, parent id and SKU, a nullable type, and
 * three numbered option-value and option-type sub-entities. The internal constructor fills all six
 * option slots with new empty entities, so they stay non-null until a caller assigns null. The
 * explicit IProductIdEntity members return the same objects as the public properties, and their
 * setters cast the incoming interface back to the concrete class. XmlInclude registers
 * ProductEntity with XmlSerializer, so such instances can be serialized where this type is
 * declared.
 */
using System;
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;
using System.ComponentModel;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity.Helpers;
using Ox.CommonApplicationServices.Contracts;
#pragma warning disable 1591

namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// Class entity for the product id service.
	/// Identifies a product returned by a product list.
	/// </summary>
	[Serializable()]
	[TypeConverter(typeof(ExpandableObjectConverter))]
	[XmlRoot("ProductId")]
	[XmlInclude(typeof(ProductEntity))]
	[ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class ProductIdEntity : ValnetiaEntity, IProductIdEntity
	{

        /// <summary>
        /// Each property below is a plain field-backed accessor with no checks, so null or any
        /// string is stored exactly as given.
        /// </summary>
        string itemSKU;
		/// <summary>SKU of the product</summary>
		[ServicePropertyInfos(Order = 1)]    
        [SEOuseful(BestPractice = true, BestPosition=1)]
		public string ItemSKU
		{
			get { return itemSKU; }
			set { itemSKU = value; }
		}

        string productLanguage;
        /// <summary>Language of the product</summary>
        [ServicePropertyInfos(Order = 220)]
        [SEOuseful]
        public string ProductLanguage
        {
            get { return productLanguage; }
            set { productLanguage = value; }
        }

		OptionValuesEntity optionValues1;
        /// <summary>Option 1 values entity associate with product.</summary>
		[ServicePropertyInfos(Order = 55)]
		public OptionValuesEntity OptionValues1
		{
			get { return optionValues1; }
			set { optionValues1 = value; }
		}

        OptionValuesEntity optionValues2;
        /// <summary>Option 2 values entity associate with product.</summary>
        [ServicePropertyInfos(Order = 56)]
        public OptionValuesEntity OptionValues2
		{
			get { return optionValues2; }
			set { optionValues2 = value; }
		}

        OptionValuesEntity optionValues3;
        /// <summary>Option 3 values entity associate with product.</summary>
        [ServicePropertyInfos(Order = 57)]
        public OptionValuesEntity OptionValues3
		{
			get { return optionValues3; }
			set { optionValues3 = value; }
		}

        OptionTypesEntity optionTypes1;
        /// <summary>Option 1 type entity associate with product.</summary>
        [ServicePropertyInfos(Order = 58)]
        public OptionTypesEntity OptionTypes1
        {
            get { return optionTypes1; }
            set { optionTypes1 = value; }
        }

        OptionTypesEntity optionTypes2;
        /// <summary>Option 2 type entity associate with product.</summary>
        [ServicePropertyInfos(Order = 59)]
        public OptionTypesEntity OptionTypes2
        {
            get { return optionTypes2; }
            set { optionTypes2 = value; }
        }

        OptionTypesEntity optionTypes3;
        /// <summary>Option 3 type entity associate with product.</summary>
        [ServicePropertyInfos(Order = 60)]
        public OptionTypesEntity OptionTypes3
        {
            get { return optionTypes3; }
            set { optionTypes3 = value; }
        }

        /// <summary>
        /// ParentItemID and ParentItemSKU are stored independently, and nothing here keeps them
        /// consistent with each other.
        /// </summary>
        int? parentItemID;
        /// <summary>Parent product id</summary>
        [ServicePropertyInfos(Order = 61)]
        public int? ParentItemID
        {
            get { return parentItemID; }
            set { parentItemID = value; }
        }

        string parentItemSKU;
        /// <summary>Parent product SKU</summary>
        [ServicePropertyInfos(Order = 62)]
		public string ParentItemSKU
		{
			get { return parentItemSKU; }
			set { parentItemSKU = value; }
		}

		int? productType;
		/// <summary>Type for the product</summary>
		[IgnoreServicePropertyInfos]
		[ServicePropertyInfos(Order = 69)]
		public int? ProductType
		{
			get { return productType; }
			set { productType = value; }
		}

		/// <summary>
		/// The constructor is internal, so code outside this assembly cannot create the entity
		/// directly with new.
		/// </summary>
		internal ProductIdEntity()
		{
			// Creating the option entities up front means a fresh entity returns objects rather
			// than null from both the public properties and the interface getters.
			this.optionValues1 = new OptionValuesEntity();
			this.optionValues2 = new OptionValuesEntity();
			this.optionValues3 = new OptionValuesEntity();
			this.optionTypes1 = new OptionTypesEntity();
			this.optionTypes2 = new OptionTypesEntity();
			this.optionTypes3 = new OptionTypesEntity();
		}

		//Interfaces Members
		IOptionValuesEntity IProductIdEntity.OptionValues1 { get { return optionValues1; } set { optionValues1 = (OptionValuesEntity)value; } }
		/// <summary>
		/// The cast in each setter stores null as null. An IOptionValuesEntity that is not an
		/// OptionValuesEntity throws InvalidCastException and leaves the slot unchanged.
		/// </summary>
		IOptionValuesEntity IProductIdEntity.OptionValues2 { get { return optionValues2; } set { optionValues2 = (OptionValuesEntity)value; } }
		IOptionValuesEntity IProductIdEntity.OptionValues3 { get { return optionValues3; } set { optionValues3 = (OptionValuesEntity)value; } }
		/// <summary>
		/// These three members go through the public OptionTypes properties instead of the fields.
		/// Those properties only read and write the fields, so the effect is the same.
		/// </summary>
		IOptionTypesEntity IProductIdEntity.OptionTypes1 { get { return OptionTypes1; } set { OptionTypes1 = (OptionTypesEntity)value; } }
		IOptionTypesEntity IProductIdEntity.OptionTypes2 { get { return OptionTypes2; } set { OptionTypes2 = (OptionTypesEntity)value; } }
		IOptionTypesEntity IProductIdEntity.OptionTypes3 { get { return OptionTypes3; } set { OptionTypes3 = (OptionTypesEntity)value; } }
	}
}
