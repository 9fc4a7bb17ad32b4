/*
 * Holds a sales rep's first name, last name and password on top of the code and email inherited
 * from SalesRepIdEntity. The ServiceValidator attribute ties the type to SalesRepValidator, which
 * checks these values. The properties only read and write their fields and do no checking of their
 * own.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;
using Framework.Sys.Ressources;
using Ox.CommonApplicationServices.Ressources;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Helpers;
using Ox.CommonApplicationServices.Contracts;


namespace Ox.CommonApplicationServices
{
    [Serializable()]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRootAttribute("SalesRep")]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    [ServiceValidator(typeof(SalesRepValidator))]
    public class SalesRepEntity : SalesRepIdEntity, ISalesRepEntity
    {
        #region Fields
        private string firstName;
        private string lastName;
        private string password;
        #endregion

        #region SubClass


        #endregion

        #region Constructors

        /// <summary>
        /// Empty ctor added for serialization compliance.
        /// </summary>
        internal SalesRepEntity()
        {
            // Email and Code start as a single space rather than null. The validator passes them
            // to STRUtils.IsNullOrEmptyOrWhiteSpace before any length or format check.
            Email = " ";
            Code = " ";
        }

        #endregion

        #region Properties

        public string FirstName
        {
            get { return firstName; }
            set { firstName = value; }
        }

        public string LastName
        {
            get { return lastName; }
            set { lastName = value; }
        }

        public string Password
        {
            get { return password; }
            set { password = value; }
        }
        #endregion

    }
}
