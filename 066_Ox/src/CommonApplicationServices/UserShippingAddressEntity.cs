using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.CommonApplicationServices.Contracts;
using System;
using System.Xml.Serialization;
using System.ComponentModel;
using Ox.Sys.DataManager.ORM;

using Ox.Sys.DataManager.ORM.Rules;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// define UserShippingAddress entity
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("UserShippingAddress")]
    [ServiceValidator(typeof(UserShippingAddressValidator))]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class UserShippingAddressEntity : UserIdEntity, IUserShippingAddressEntity
    {
        #region private properties

        /// <summary>
        /// Address Label
        /// </summary>
        private string addressLabel = null;

        /// <summary>
        /// User Address 1st line
        /// </summary>
        private string addressL1 = null;
        /// <summary>
        /// User Address 2nd line
        /// </summary>
        private string addressL2 = null;
        /// <summary>
        /// User Address 3rd line
        /// </summary>
        private string addressL3 = null;
        /// <summary>
        /// User Address 4th line
        /// </summary>
        private string addressL4 = null;

        /// <summary>
        /// Floor number of user
        /// </summary>
        private string addressFloor = null;

        /// <summary>
        /// User building number
        /// </summary>
        private string addressBuilding = null;
        /// <summary>
        /// User street number
        /// </summary>
        private string addressStreet = null;

      
        /// <summary>
        /// Other Information in address
        /// </summary>
        private string addressOtherInfo = null;
        /// <summary>
        /// User address
        /// </summary>
        private string address = null;

        /// <summary>
        /// Phone number 
        /// </summary>
        private string phone = null;

        /// <summary>
        /// User city
        /// </summary>
        private string city = null;
        /// <summary>
        /// User country 2 letters ISO code
        /// </summary>
        private string countryISOCode = null;

        /// <summary>
        /// User Country Id
        /// </summary>
        private int? countryID = null;
        /// <summary>
        /// User State
        /// </summary>
        private string state = null;

        /// <summary>
        /// User post code
        /// </summary>
        private string zipCode = null;

        /// <summary>
        /// user First name
        /// </summary>
        private string firstName = null;
        /// <summary>
        /// User company name
        /// </summary>
        private string company = null;
        /// <summary>
        /// User last name
        /// </summary>
        private string lastName = null;
        /// <summary>
        /// DateTime
        /// </summary>
        private DateTime? lastUpdateDate;

        /// <summary>
        /// Default address
        /// </summary>
        private bool defaultAddress;

		/// <summary>
		/// User title
		/// </summary>
        private string title;

          #endregion


        #region public properties

        /// <summary>
        /// Address Label
        /// </summary>
        public string AddressLabel
        {
            // AddressLabel is free text set by the caller. This entity applies no length or format
            // rule to it, and the same goes for the other address fields.
            get { return addressLabel; }
            set { addressLabel = value; }
        }

       
        /// <summary>
        /// User title
        /// </summary>
        public string Title
        {
            get { return title; }
            set { title = value; }
        }
        /// <summary>
        /// User first name 
        /// </summary>
        public string FirstName
        {
            get { return firstName; }
            set { firstName = value; }
        }

        /// <summary>
        /// User last name
        /// </summary>
        public string LastName
        {
            get { return lastName; }
            set { lastName = value; }
        }

        /// <summary>
        /// User company Name
        /// </summary>
        [ServicePropertyInfos(Order=5)]
        public string Company
        {
            // Order = 5 fixes where Company appears among the service properties. The other
            // properties of this entity take the default ordering.
            get { return company; }
            set { company = value; }
        }

        /// <summary>
        /// User address
        /// </summary>
        public string Address
        {
            // Address is a separate field from AddressL1 to AddressL4. Setting one never fills in
            // or changes the others.
            get { return address; }
            set { address = value; }
        }

        /// <summary>
        /// User Address first line
        /// </summary>
        public string AddressL1
        {
            get { return addressL1; }
            set { addressL1 = value; }
        }
        /// <summary>
        /// User Address second line
        /// </summary>
        public string AddressL2
        {
            get { return addressL2; }
            set { addressL2 = value; }
        }
        /// <summary>
        /// User Address third line
        /// </summary>
        public string AddressL3
        {
            get { return addressL3; }
            set { addressL3 = value; }
        }
        /// <summary>
        /// User Address fourth line
        /// </summary>
        public string AddressL4
        {
            get { return addressL4; }
            set { addressL4 = value; }
        }

        /// <summary>
        /// Post Code
        /// </summary>
        public string ZipCode
        {
            get { return zipCode; }
            set { zipCode = value; }
        }

        /// <summary>
        /// User city
        /// </summary>
        public string City
        {
            get { return city; }
            set { city = value; }
        }

        /// <summary>
        /// user state (province)
        /// </summary>
        public string State
        {
            get { return state; }
            set { state = value; }
        }

        /// <summary>
        /// User country code
        /// </summary>
        public string CountryISOCode
        {
            get { return countryISOCode; }
            set { countryISOCode = value; }
        }

        /// <summary>
        /// Country name
        /// </summary>
        private string countryName;

        /// <summary>
        /// Country name
        /// </summary>
        public string CountryName
        {
            get { return countryName; }
            set { countryName = value; }
        }

        /// <summary>
        /// interne
        /// Get/Set CountryID
        /// </summary>
        [IgnoreServicePropertyInfos]
        [XmlIgnore]
        public int? CountryID
        {
            get
            {
                // CountryID is hidden from the service property list and from XML output, so it is
                // only set and read inside the client kit. Use CountryISOCode or CountryName to
                // carry the country over the wire.
                return countryID;
            } //end get
            set
            {
                // The setter copies the nullable as a whole, so a caller may assign null to clear
                // the country id.
                countryID = value;
            } //end set
        }

       /// <summary>
	   /// Phone
	   /// </summary>
        public string Phone
        {
            get { return phone; }
            set { phone = value; }
        }
        #endregion

	  /// <summary>
	  /// AddressFloor
	  /// </summary>
	  public string AddressFloor
	  {
		get { return addressFloor; }
		set { addressFloor = value; }
	  } 
	  
	  
	  /// <summary>
	  /// AddressBuilding
	  /// </summary>
	  public string AddressBuilding
	  {
		get { return addressBuilding; }
		set { addressBuilding = value; }

	  }
	  
	  
	  /// <summary>
	  /// AddressStreet
	  /// </summary>
	  public string AddressStreet
	  {
		get { return addressStreet; }
		set { addressStreet = value; }
	  } 	  	  
	  
	  /// <summary>
	  /// AddressOtherInfo
	  /// </summary>
	  public string AddressOtherInfo
	  {
		get { return addressOtherInfo; }
		set { addressOtherInfo = value; }
	  }   

        #region UserDefaultShippingAddress
        /// <summary>
        /// DefaultAddress
        /// </summary>
        public bool DefaultAddress
        {
            // DefaultAddress is a plain flag. This entity does not stop more than one address of
            // the same user from being marked as the default.
            get { return defaultAddress; }
            set { defaultAddress = value; }
        }

		#endregion 

        /// <summary>
        /// Date of last Update done
        /// </summary>
        [IgnoreServicePropertyInfos]
        public DateTime? LastUpdateDate
        {
            // LastUpdateDate is left out of the service property list, but it is still written to
            // XML.
            get { return this.lastUpdateDate; }
            set { lastUpdateDate = value; }
        }

        /// <summary>
        /// Constructor
        /// </summary>
        internal UserShippingAddressEntity()
            : base()
        {
            //Default empty email
            Email = " ";
        }

        #region Clone
        /// <summary>
        /// Clone this entity
        /// </summary>
        /// <returns>new instance</returns>
        public object Clone()
        {
            // Returns a shallow copy made by MemberwiseClone. Every field here is a string, a bool
            // or a nullable value, so the copy holds its own values and changes to one instance do
            // not show in the other. Members declared in the base entity are copied the same
            // shallow way.
            return MemberwiseClone();
        }
        #endregion Clone
    }


}
