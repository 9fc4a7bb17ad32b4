using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using System.ComponentModel;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    internal sealed class ShippingTypeListValidator : AbstractServiceValidatorBase<IShippingTypeListEntity>
    {
        static private EntityValidateHandlers<IShippingTypeListEntity> handlers = init();
        /// <summary>
        /// Init ValidateHandlers. You must add at end of this method your Validate Handler.
        /// </summary>
        static EntityValidateHandlers<IShippingTypeListEntity> init()
        {
            // No handlers are registered, so validating a shipping type list adds nothing to the
            // result.
            return new EntityValidateHandlers<IShippingTypeListEntity>();  
        }

        /// <summary>
        /// AbstractValidator protected members.
        /// </summary>
        protected override EntityValidateHandlers<IShippingTypeListEntity> ValidateHandlers
        {
            get { return handlers; }
        }

        
    }

    /// <summary>
    /// Entity for shipping type list service.
    /// </summary>
    [Serializable()]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("ShippingTypeList")]
    [ServiceValidator(typeof(ShippingTypeListValidator))]
    public class ShippingTypeListEntity : ValnetiaEntity, IShippingTypeListEntity
    {
        List<ShippingTypeEntity> shippingTypeList;

        internal ShippingTypeListEntity()
        {
            // The list starts empty, so the getter returns an empty array rather than null.
            this.shippingTypeList = new List<ShippingTypeEntity>();
        }

        /// <summary>
        /// Does nothing with its argument.
        /// </summary>
        public void Init(string ShippingTypeService)
        {
        }

        /// <summary>
        /// ExpliciteDispose - Dispose Safely
        /// </summary>
        protected override void ExpliciteDispose()
        {
            // The contained entities are disposed before the base dispose runs.
            CollectionUtils.ClearAndDispose(this.shippingTypeList);
            base.ExpliciteDispose();
        }

        /// <summary>
        /// A shipping type list
        /// </summary>
        [XmlArray("ShippingTypeIDs")]
        [XmlArrayItem("ShippingTypeID", typeof(ShippingTypeEntity))]
        public ShippingTypeEntity[] ShippingTypeList
        {
            // Returns a copy; changing the returned array does not change the list.
            get { return this.shippingTypeList.ToArray(); }
            set
            {
                // Replacing the list disposes the old entries not in the new array first, so
                // callers must not keep using those entities. A null value makes AddRange throw
                // ArgumentNullException after the old entries are already gone.
                CollectionUtils.ClearAndDispose(this.shippingTypeList, value);
                this.shippingTypeList.AddRange(value);
            }
        }

        //Interface Members
        IShippingTypeEntity[] IShippingTypeListEntity.ShippingTypeList { get { return this.ShippingTypeList; } }
    }
}
