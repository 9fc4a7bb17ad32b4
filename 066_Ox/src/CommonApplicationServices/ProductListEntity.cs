using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Ressources;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    internal sealed class ProductListValidator : AbstractServiceValidatorBase<IProductListEntity>
    {
        static private EntityValidateHandlers<IProductListEntity> handlers = init();
        /// <summary>
        /// Init ValidateHandlers. You must add at end of this method your Validate Handler.
        /// </summary>
        static EntityValidateHandlers<IProductListEntity> init()
        {
            return new EntityValidateHandlers<IProductListEntity>(
                new ValidateHandler<IProductListEntity, ResultService>(ValidateDates)
                );
        }

        /// <summary>
        /// Validate the start and end dates of the product list.
        /// </summary>
        /// <param name="ProductList"></param>
        /// <param name="result"></param>
        static void ValidateDates(IProductListEntity ProductList, ResultService result)
        {
            // Same rule as the user list: both dates on or after 1 January 2000, start checked
            // first, and the first failure stops the check.
            DateTime MinDate = new DateTime(2000, 1, 1);
            
            if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, ProductList.LatestModifiedDateStart, MinDate) < 0)
            {
                result.AppendLine(STRUtils.Format(SR.StartDateMinimum, MinDate.ToShortDateString()));
                // Sets IsError rather than a status code, unlike the other validators here.
                result.IsError = true;
                return;
            }
            
            if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, ProductList.LatestModifiedDateEnd, MinDate) < 0)
            {
                result.AppendLine(STRUtils.Format(SR.EndDateMinimum, MinDate.ToShortDateString()));
                result.IsError = true;
                return;
            }
        }

        /// <summary>
        /// AbstractValidator protected members.
        /// </summary>
        protected override EntityValidateHandlers<IProductListEntity> ValidateHandlers
        {
            get { return handlers; }
        }
    }
        

    /// <summary>
    /// Class entity for the product list service.
    /// This service get only a list of product based on the criteria specified.
    /// </summary>
    [Serializable()]
    [XmlRoot("ProductList")]
    [ServiceValidator(typeof(ProductListValidator))]
    public class ProductListEntity : BaseEntity, IProductListEntity
	{
        DateTime startLatestModifiedDate;
        DateTime endLatestModifiedDate;
        List<ProductIdEntity> productList;

        /// <summary>Date min for the product modifications</summary>
        public DateTime LatestModifiedDateStart
        {
            get { return startLatestModifiedDate; }
            set { startLatestModifiedDate = value; }
        }

        /// <summary>Date max for the product modifications</summary>
        public DateTime LatestModifiedDateEnd
        {
            get { return endLatestModifiedDate; }
            set { endLatestModifiedDate = value; }
        }

        bool? visible;
        /// <summary>Visible status for products, could be null to get all</summary>
        public bool? Visible
        {
            get { return visible; }
            set { visible = value; }
        }

        CategoryEntity category1;
        /// <summary>First category where to look for</summary>
        public CategoryEntity Category1
        {
            get { return category1; }
            set { category1 = value; }
        }

        CategoryEntity category2;
        /// <summary>Second category where to look for</summary>
        public CategoryEntity Category2
        {
            get { return category2; }
            set { category2 = value; }
        }

        CategoryEntity category3;
        /// <summary>Third category where to look for</summary>
        public CategoryEntity Category3
        {
            get { return category3; }
            set { category3 = value; }
        }

        CategoryEntity category4;
        /// <summary>Fourth category where to look for</summary>
        public CategoryEntity Category4
        {
            get { return category4; }
            set { category4 = value; }
        }

		protected override void ExpliciteDispose()
		{
            base.ExpliciteDispose();
			// Goes through the public property, so it disposes the entities via a copied array and
			// leaves the list itself uncleared.
			CollectionUtils.DisposeAll<ProductIdEntity>(this.ProductListID);
		}
     
        internal ProductListEntity()
        {
            this.productList = new List<ProductIdEntity>();
            // Start and end both begin at today's value, and the start is then set two hours
            // earlier so changes made just before it are still included.
            this.startLatestModifiedDate= endLatestModifiedDate = DateUtils.Aujourdhui();

            // Two-hour safety margin on the start date
            this.startLatestModifiedDate = this.startLatestModifiedDate.AddHours(-2);
        }

        /// <summary>The product Id list</summary>
        [XmlArray("ProductsID")]
        [XmlArrayItem("ProductID")]
        public ProductIdEntity[] ProductListID
        {
            // Returns a new array on each read; edits to it are not kept.
            get { return this.productList.ToArray(); }
            set
            {
                // The previous entries not in the new array are disposed before it is added; a
                // null value throws ArgumentNullException after that.
                CollectionUtils.ClearAndDispose(this.productList, value);
                this.productList.AddRange(value);
            }
        }

		//Interface Members
        IProductIdEntity[] IProductListEntity.ProductList { get { return this.ProductListID; } }
        /// <summary>
        /// The four category setters cast to CategoryEntity, so another ICategoryEntity
        /// implementation throws InvalidCastException; null passes through.
        /// </summary>
        ICategoryEntity IProductListEntity.Category1 { get { return category1; } set { category1 = (CategoryEntity)value; } }
        ICategoryEntity IProductListEntity.Category2 { get { return category2; } set { category2 = (CategoryEntity)value; } }
        ICategoryEntity IProductListEntity.Category3 { get { return category3; } set { category3 = (CategoryEntity)value; } }
        ICategoryEntity IProductListEntity.Category4 { get { return category4; } set { category4 = (CategoryEntity)value; } }
	}
}
