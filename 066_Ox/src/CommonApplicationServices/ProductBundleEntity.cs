/*
 * Keeps a bundle's items in a private list and exposes them as arrays, both for XML serialization
 * and for the IProductBundleEntity interface.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Xml.Serialization;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    [Serializable]
    [ProviderMemberNameEntity(typeof (ResourceMemberNameEntity))]
    [TypeConverter(typeof (ExpandableObjectConverter))]
    [XmlRoot("ProductBundle")]
    public class ProductBundleEntity : ValnetiaEntity, IProductBundleEntity
    {
        #region double object

        #region attributes

        List<ProductBundledItemEntity> bundledItems;

        #endregion

        #region ctor

        internal ProductBundleEntity()
        {
            bundledItems = new List<ProductBundledItemEntity>();
        }

        #endregion

        #region properties

        [XmlArray("BundledItems")]
        [XmlArrayItem("BundledItem")]
        public ProductBundledItemEntity[] BundledItems
        {
            // ToArray builds a new array on each call, so editing the returned array leaves the
            // list unchanged.
            get { return bundledItems.ToArray(); }
            set
            {
                bundledItems.Clear();
                // A null value throws here, after Clear has already emptied the list.
                bundledItems.AddRange(value);
            }
        }

        IProductBundledItemEntity[] IProductBundleEntity.BundledItems
        {
            // Array covariance lets the concrete array be returned as the interface type; storing
            // a different implementation into that array throws.
            get { return BundledItems; }
        }

        #endregion

        #endregion double object
    }
}
