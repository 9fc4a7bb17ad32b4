// Written from the callers in this part (the original file is missing): the contracts and
// small types of this namespace that the code uses.

using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Reflection;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface IOrderIdEntity : IValnetiaEntity
    {
    }

    public interface IProductAttributeTextEntity : IEntity
    {
        string Text { get; set; }
    }

    public interface IProductAttributesEntity : IProductIdEntity
    {
        IProductMultipleAttributeEntity MultipleAttribute1 { get; set; }
        IProductMultipleAttributeEntity MultipleAttribute2 { get; set; }
        IProductAttributeTextEntity TextAttribute { get; set; }
    }

    public interface IProductAttributesFactory : IOxEntityFactory
    {
        IProductAttributesEntity NewProductAttributesEntity();
    }

    public interface IProductBundleEntity : IValnetiaEntity
    {
        IProductBundledItemEntity[] BundledItems { get; }
    }

    public interface IProductBundledItemEntity : IValnetiaEntity
    {
    }

    public interface IProgressStateIdEntity : IValnetiaEntity
    {
    }

    public interface IQuotationIdEntity : IValnetiaEntity
    {
    }

    public interface IUpdateItemStockListEntity : IEntityList<IUpdateItemStockEntity>
    {
    }

    public interface IUserShippingAddressIdEntity : IValnetiaEntity
    {
    }
}
