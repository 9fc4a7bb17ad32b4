using System;
using System.ComponentModel;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Entity.OxCollections;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices;

namespace Ox.CommonApplicationServices {
	#region CategoryEntity
	
	/// <summary>
	/// Manages a product category
	/// </summary>
	[Serializable,XmlRoot("Category"), TypeConverter(typeof(ExpandableObjectConverter))]

	public class CategoryEntity : ValnetiaEntity, ICategoryEntity {

		/// <summary>
		/// Name, parent id and language all start null, so a category with no parent has a null
		/// ParentOxId rather than zero.
		/// </summary>
		private string name;
		private int? parentOxId;
		private string language;

        /// <summary>
        /// Gets or sets the language
        /// </summary>
        [IgnoreServicePropertyInfos]
        public string Language { get { return this.language; } set { this.language = value; } }
		/// <summary>
		/// Gets or sets the parent category id
		/// </summary>
        [IgnoreServicePropertyInfos]
        public int? ParentOxId { get { return this.parentOxId; } set { this.parentOxId = value; } }
		/// <summary>
		/// Get or sets the name of the category
		/// </summary>
        [SEOuseful]
		public string Name { get { return name; } set { name = value; } }

        /// <summary>
        /// Internal constructor
        /// </summary>
        internal CategoryEntity()
            : base() {
            // Id zero marks a category that has not been stored yet; ProductCategoryEntity relies
            // on this for its empty parent.
            this.OxId = 0;
        }

	}
	#endregion
}
