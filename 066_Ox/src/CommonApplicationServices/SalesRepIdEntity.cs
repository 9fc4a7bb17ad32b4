/*
 * Carries the identifying pair of a sales rep, a code and an email, as a serializable entity
 * derived from ValnetiaEntity and extended by SalesRepEntity. The internal constructor leaves both
 * fields null, and only the derived constructor gives them a value.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;
using Framework.Sys.Ressources;
using Ox.CommonApplicationServices.Ressources;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Helpers;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio.Entity.Helpers;

namespace Ox.CommonApplicationServices
{
    [Serializable()]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRootAttribute("SalesRepId")]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class SalesRepIdEntity : ValnetiaEntity, ISalesRepIdEntity
    {
        #region Fields
        private string code;
        private string email;
        #endregion

        #region SubClass

        #endregion

        #region Constructors

        /// <summary>
        /// Empty ctor added for serialization compliance.
        /// </summary>
        internal SalesRepIdEntity()
        { }

        #endregion

        #region Properties

        /// <summary>
        /// SalesRepValidator requires Code and caps it at 10 characters, but this setter accepts
        /// any value, including null.
        /// </summary>
        public string Code
        {
            get { return code; }
            set { code = value; }
        }

        public string Email
        {
            get { return email; }
            set { email = value; }
        }
        #endregion

    }
}
