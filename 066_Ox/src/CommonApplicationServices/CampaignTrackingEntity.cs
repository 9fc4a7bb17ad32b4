using System;
using System.ComponentModel;
using System.Xml.Serialization;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Implémentation de l'interface ICampaignTrackingEntity
    /// </summary>
    [Serializable()]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("CampaignTracking")]
    [ServiceValidator(typeof(CampaignTrackingValidator))]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class CampaignTrackingEntity : ValnetiaEntity, ICampaignTrackingEntity
    {
        /// <summary>
        /// Nom de la campagne marketing associée ou nom de la page de destination sur la base de pages statiques
        /// </summary>
        private String name;

        /// <summary>
        /// Nom de la campagne marketing associée ou nom de la page de destination sur la base de pages statiques
        /// </summary>
        public String Name
        {
            get { return this.name; }
            // No trimming or length check is applied here.
            set { this.name = value; }
        }

        #region Constructeurs

        /// <summary>
        /// Constructeur interne
        /// </summary>
        internal CampaignTrackingEntity()
        {
            
        }

        #endregion Constructeurs
    }
}
