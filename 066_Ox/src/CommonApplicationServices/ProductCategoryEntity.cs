using System;
using System.ComponentModel;
using System.Xml.Serialization;
using Ox.CommonApplicationServices;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices {
	#region ProductCategoryEntity

	/// <summary>
	/// This class is a category model class specilized for product : you should use it for product categories instead of the base entity Ox.CommonApplicationServices.CategoryEntity. 
	/// </summary>
	[Serializable,XmlRoot("ProductCategory"), TypeConverter(typeof(ExpandableObjectConverter))]
	public class ProductCategoryEntity : CategoryEntity {

		/// <summary>
		/// All page texts start as null and stay null until set, so consumers must handle a
		/// category with no description, image, meta data or header.
		/// </summary>
		private string description;
		private string imgFileName;
		private string metaTitle;
		private string metaDescription;
		private string metaKeywords;
		private string header;
		/// <summary>
		/// Typed as the base CategoryEntity, so a parent carries only the id, name, language and
		/// parent id of the base class, not these page fields.
		/// </summary>
		private CategoryEntity parentCategory;

		/// <summary>
		/// Get or sets the parent category
		/// </summary>
		public CategoryEntity ParentCategory {
			get { return parentCategory; }
			set { parentCategory = value; }
		}
		/// <summary>
		/// Gets or sets the header (i.e: title, banner..) of the page
		/// </summary>
		
		public string Header {
			get { return header; }
			set { header = value; }
		}

		/// <summary>
		/// Gets or sets the meta keywords of the category page
		/// </summary>
		
		public string MetaKeywords {
			get { return metaKeywords; }
			set { metaKeywords = value; }
		}
		/// <summary>
		/// Gets or sets the description of the meta keywords of the category page
		/// </summary>
		
		public string MetaDescription {
			get { return metaDescription; }
			set { metaDescription = value; }
		}
		/// <summary>
		/// Gets or sets the meta title of the category page
		/// </summary>
		public string MetaTitle {
			get { return metaTitle; }
			set { metaTitle = value; }
		}

		/// <summary>
		/// Gets or sets the location of the category's image
		/// </summary>
		public string ImgFileName {
			get { return imgFileName; }
			set { imgFileName = value; }
		}

		/// <summary>
		/// Gets or sets the category's details and description
		/// </summary>
		public string Description {
			get { return description; }
			set { description = value; }
		}

        /// <summary>
        /// internal constructor
        /// </summary>
        internal ProductCategoryEntity()
            : base() {
            // The parent starts as an empty category instead of null, so reading
            // ParentCategory.Name on a fresh instance does not throw. Setting the property to null
            // afterwards removes that guarantee.
            parentCategory = new CategoryEntity();
        }

	}
	#endregion
}
