using System;
using System.Collections.Generic;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Serialized to XML as a SalesRepList root, with each entry as a SalesRepID inside
    /// SalesRepsID.
    /// </summary>
    [Serializable]
    [XmlRoot("SalesRepList")]
    [ServiceValidator(typeof(SalesRepListValidator))]
    public class SalesRepListEntity : BaseEntity, ISalesRepListEntity
    {
        #region Constructors
        /// <summary>
        /// Constructor.
        /// </summary>
        internal SalesRepListEntity() : base()
        {
            salesRepList = new List<SalesRepIdEntity>();
        }
        #endregion Constructors

        #region Attributes
        /// <summary>
        /// salesRep ID.
        /// </summary>
        private List<SalesRepIdEntity> salesRepList;
        #endregion Attributes

        #region Properties
        /// <summary>
        /// Gets or sets the List Of SalesRepIdEntity.
        /// </summary>
        [XmlArray("SalesRepsID")]
        [XmlArrayItem("SalesRepID")]        
        public SalesRepIdEntity[] SalesRepListID
        {
            get
            {
                // A new array is returned on each read, so changing it does not change the
                // entity's list.
                return salesRepList.ToArray();
            }

            set
            {
                // Entries not in the new array are disposed. A null value makes AddRange throw
                // ArgumentNullException after ClearAndDispose has already run on the current entries.
                CollectionUtils.ClearAndDispose<SalesRepIdEntity>(salesRepList, value);
                salesRepList.AddRange(value);
            }
        }		
		#endregion Properties

        #region BaseEntity overrides
        /// <summary>
        /// Explicite dispose
        /// </summary>
        protected override void ExpliciteDispose()
        {
            base.ExpliciteDispose();

            // The list entries are handled after the base class dispose.
            CollectionUtils.DisposeAll(salesRepList);
        }
        #endregion BaseEntity overrides

        /// <summary>
        /// The interface returns the same fresh copy as SalesRepListID.
        /// </summary>
        ISalesRepIdEntity[] ISalesRepListEntity.SalesRepList { get { return SalesRepListID; } }
    }
}
