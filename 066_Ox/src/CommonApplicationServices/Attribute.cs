/*
 * Represents one option of a product attribute: a display text, a code, a code method, a product
 * attribute type and five VAT-mode price slots. The five prices are also exposed through
 * IAttribute as IPriceVATModeEntity. There, the explicit members read the concrete properties and
 * cast the value back on write. The internal parameterless constructor leaves every price slot
 * null, while the bool constructor can allocate all five up front.
 */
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
	#region Attribute

	/// <summary>
	/// Models the attributes of a product
	/// </summary>
	[Serializable, TypeConverter(typeof(ExpandableObjectConverter))]
	public sealed class Attribute : BaseEntity, IAttribute {

		#region LocalVariables

		private string displayedText;
		private string attributeCode;
		AttributeCodeMethod codeMethod;
		ProductAttributeType attributeProductType;
		/// <summary>
		/// The five price slots stay null after the parameterless constructor or a false flag.
		/// Callers must null-check them unless the object was built with true or the slots were
		/// assigned.
		/// </summary>
		PriceVATModeEntity price;
		PriceVATModeEntity price1;
		PriceVATModeEntity price2;
		PriceVATModeEntity price3;
		PriceVATModeEntity price4;

		#endregion

		#region Properties

		/// <summary>
		/// Gets or sets the text being displayed
		/// </summary>
		public string DisplayedText { get { return displayedText; } set { displayedText = value; } }

		/// <summary>
		/// Gets or sets the value's attribute code
		/// </summary>
		public string AttributeCode { get { return attributeCode; } set { attributeCode = value; } }

        /// <summary>
        /// Every non-string property here carries IgnoreServicePropertyInfos; only DisplayedText
        /// and AttributeCode are left without it.
        /// </summary>
        [IgnoreServicePropertyInfos]
		public AttributeCodeMethod AttributeCodeMethod { get { return codeMethod; } set { codeMethod = value; } }

        [IgnoreServicePropertyInfos]
        public ProductAttributeType AttributeProductType { get { return attributeProductType; } set { attributeProductType = value; } }

        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price { get { return price; } set { price = value; } }

        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price1 { get { return price1; } set { price1 = value; } }

        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price2 { get { return price2; } set { price2 = value; } }

        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price3 { get { return price3; } set { price3 = value; } }

        [IgnoreServicePropertyInfos]
        public PriceVATModeEntity Price4 { get { return price4; } set { price4 = value; } }

        #endregion

		#region Construction
		/// <summary>
		/// default internal constructor
		/// </summary>
		internal Attribute() { }

		/// <summary>
		/// With true, each slot gets its own new PriceVATModeEntity, so Price and Price4 are
		/// distinct instances. With false, the result matches the parameterless constructor, with
		/// all five slots null.
		/// </summary>
		internal Attribute(bool constructAll) {
			if (constructAll) {
				price = new PriceVATModeEntity();
				price1 = new PriceVATModeEntity();
				price2 = new PriceVATModeEntity();
				price3 = new PriceVATModeEntity();
				price4 = new PriceVATModeEntity();
			}
		}

		#endregion

		#region IAttribute Membres


        /// <summary>
        /// The setter casts to PriceVATModeEntity, so any other IPriceVATModeEntity implementation
        /// throws InvalidCastException, while null passes the cast and clears the slot. The same
        /// holds for the Price1 to Price4 members below.
        /// </summary>
        IPriceVATModeEntity IAttribute.Price {
			get { return this.Price; }
			set { this.Price = (PriceVATModeEntity)value; }
		}

        IPriceVATModeEntity IAttribute.Price1 {
			get { return this.Price1; }
			set { this.Price1 = (PriceVATModeEntity)value; }
		}

        IPriceVATModeEntity IAttribute.Price2 {
			get { return this.Price2; }
			set { this.Price2 = (PriceVATModeEntity)value; }
		}

        IPriceVATModeEntity IAttribute.Price3 {
			get { return this.Price3; }
			set { this.Price3 = (PriceVATModeEntity)value; }
		}

        IPriceVATModeEntity IAttribute.Price4 {
			get { return this.Price4; }
			set { this.Price4 = (PriceVATModeEntity)value; }
		}

		#endregion
	}

	#endregion
}
