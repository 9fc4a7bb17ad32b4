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
using displayType = System.String;
using stringOption = System.String;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices {
	#region ProductMultipleAttributeEntity

	/// <summary>
	/// Models a multiple attribute of a product
	/// </summary>
	[Serializable, XmlRoot("ProductMultipleAttribute")]
	public sealed class ProductMultipleAttributeEntity : BaseEntity, IProductMultipleAttributeEntity {

		#region LocalVariable

		/// <summary>
		/// Name and display type are plain values; the sub-attributes live in the owned list below.
		/// </summary>
		private string name;
		DisplayType type;
		/// <summary>
		/// Created inline, so Count and Attributes work right after construction. After dispose the
		/// field is null and both of them throw.
		/// </summary>
		ProductMultipleAttributeEntityList attributes = new ProductMultipleAttributeEntityList();
		#endregion

		#region Properties
		/// <summary>
		/// Gets or sets the name of the attribute
		/// </summary>
		public string Name { get { return name; } set { name = value; } }

		/// <summary>
		/// Gets or sets the display type
		/// </summary>
		[IgnoreServicePropertyInfos]
		public DisplayType Type { get { return type; } set { type = value; } }

		/// <summary>
		/// Frees up all ressources
		/// </summary>
		protected override void ExpliciteDispose() {
			// The base dispose runs even if freeing the list fails.
			try {
				ClassUtils.FreeAndNull(ref attributes);
			}
			finally {
				base.ExpliciteDispose();
			}
		}

		/// <summary>
		/// provides the number of subAtributes of the entity
		/// </summary>
		public int Count { get { return this.attributes.Count; } }

		/// <summary>
		/// Gets or sets the list of Attributes
		/// </summary>
		public Attribute[] Attributes { get { return attributes.Values; } set { attributes.Values = value; } }

		/// <summary>
		/// Read-only on the interface; it returns the list's Values array directly.
		/// </summary>
		IAttribute[] IProductMultipleAttributeEntity.Attributes {
			get { return this.attributes.Values; }
		}
		#endregion
		#region Constructors
		/// <summary>
		/// default constructor
		/// </summary>
		public ProductMultipleAttributeEntity() : base() { }

		#endregion

		#region methods

		/// <summary>
		/// Adds a option to the list
		/// </summary>
		/// <param name="value"></param>
		public void Add(IAttribute value) {
			// The cast means only the concrete Attribute type is accepted; other IAttribute
			// implementations throw InvalidCastException. Duplicates are not checked.
			this.attributes.Add((Attribute)value);
		}

		/// <summary>
		/// Checks if the max number of elements has been reached
		/// </summary>
		/// <returns></returns>
		public bool MaxIsReached() {
			// The check is strictly greater than 100, so it reports true only at 101 items or
			// more. With exactly 100 items it still returns false.
			if (this.attributes.Count > 100)
				return true;
			return false;
		}
		#endregion
	}

	/// <summary>
	/// Values is marked XmlIgnore, so the list's contents reach XML only through the Attributes
	/// property of the owning entity.
	/// </summary>
	internal sealed class ProductMultipleAttributeEntityList : OxEntityList<Attribute> {

		#region public members

		/// <summary>
		/// Provide access to the collection's elements
		/// </summary>
		[XmlIgnore]
		public Attribute[] Values { get { return this.GetSetEntitiesArray; } set { this.GetSetEntitiesArray = value; } }

		#endregion

		/// <summary>
		/// Default internal constructor
		/// </summary>
		public ProductMultipleAttributeEntityList() : base() { }

	}

	#endregion
}
