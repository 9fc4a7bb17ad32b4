/*
 * Holds campaign tracking entries in a PRISATROInterfaceList and exposes them as a concrete array
 * for XML serialization. Through array covariance, the same array is also exposed as the
 * interface-typed array. The internal constructor creates the list, the property setter replaces
 * its content, and ExpliciteDispose disposes it and sets the field to null.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Implementation de l'interface ICampaignTrackingListEntity
    /// </summary>
    [Serializable()]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [ServiceValidator(typeof(CampaignTrackingListValidator))]
    [XmlRoot("CampaignTrackingList")]
    public class CampaignTrackingListEntity : ValnetiaEntity, ICampaignTrackingListEntity
    {
        #region Constructeurs

        /// <summary>
        /// Constructeur interne
        /// </summary>
        internal CampaignTrackingListEntity()
        {
            this.campaignTrackingList = new PRISATROInterfaceList<CampaignTrackingEntity, ICampaignTrackingEntity>();
        }

        public void Init(String AdCampaignTrackingService)
        {
        }

        #endregion Constructeurs

        #region Dispose

        protected override void ExpliciteDispose()
        {
            try
            {
                // After the field is set to null, any later get or set of CampaignTrackingList
                // throws NullReferenceException. base.ExpliciteDispose runs in finally, so it
                // still runs even if disposing the list throws.
                this.campaignTrackingList.Dispose();
                this.campaignTrackingList = null;
            }
            finally
            {
                base.ExpliciteDispose();
            }
        } 
        #endregion Dispose

        #region Membres privés
        private PRISATROInterfaceList<CampaignTrackingEntity, ICampaignTrackingEntity> campaignTrackingList;
        
        #endregion Membres privés

        #region ICampaignTrackingListEntity
        
        ///<summary>
        ///Retourne ou affecte les points de tracking 
        ///</summary>
        [XmlArray("CampaignTrackingArray")]
        [XmlArrayItem("CampaignTracking", Type=typeof(CampaignTrackingEntity))]
        public CampaignTrackingEntity[] CampaignTrackingList
        {
            get
            {
                return this.campaignTrackingList.ToArray();
            }
            
            // Calls Clear(true) before AddRange, so assigning an array replaces the current
            // entries instead of appending to them. A null array is passed straight to AddRange.
            set
            {
                this.campaignTrackingList.Clear(true);
                this.campaignTrackingList.AddRange(value);
            }
        }

        ICampaignTrackingEntity[] ICampaignTrackingListEntity.CampaignTrackingList
        {
            get
            {
                // Returns the concrete CampaignTrackingEntity array as the interface array.
                // Storing a different ICampaignTrackingEntity implementation into that array
                // throws ArrayTypeMismatchException.
                return this.CampaignTrackingList;
            }
        }
        
        #endregion ICampaignTrackingListEntity
    }
}
