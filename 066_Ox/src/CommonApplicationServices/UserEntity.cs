#region Using directives

using System;
using System.ComponentModel;
using System.Xml.Serialization;
using System.Data.Common;
using Ox.CommonApplicationServices.Ressources;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.CDN;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices;

#endregion

namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// This class supplies the resource source that ProviderMemberNameEntity uses when resolving
	/// display names for UserEntity members.
	/// </summary>
	sealed class ResourceMemberNameEntity : AbstractResourceMemberNameEntity
	{
		protected override System.Resources.ResourceManager Resource
		{
			get
			{
				// Member names for user entities are looked up in the SR resource manager, which
				// the ProviderMemberNameEntity attribute on UserEntity refers to.
				return SR.ResourceManager;
			}
		}

	}


	/// <summary>
	/// Definition of the UserEntity class.
	/// </summary>
	[Serializable()]
	[TypeConverter(typeof(ExpandableObjectConverter))]
	[XmlRoot("User")]
	[ServiceValidator(typeof(UserValidator))]
	[ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
	public class UserEntity : UserIdEntity, IUserEntity  
	{
		// private fields
		private string billingAddressL1;
		private string billingAddressL2;
		private string billingAddressL3;
		private string billingAddressL4;
		private string billingAddressFloor;
		private string billingAddressBuilding;
		private string billingAddressStreet;
		private string billingAddressOtherInfo;
		private string billingAddress;
		private string billingPhone;
		private string billingCellPhone;
		private string billingCity;
		private string billingCountryISOCode;
		private int? billingCountryID;
		private string billingFax;
		private string billingState;
		private string billingZipCode;
		private string firstName;
		private string company;
		private string vATNumber;
		private string shippingZipCode;
		private string shippingState;
		private string shippingPhone;
		private string shippingLastName;
		private string shippingFirstName;
		private int? shippingCountryID;
		private string shippingCountryISOCode;
		private string shippingCompany;
		private string shippingCity;
		private string shippingAddress;
		private string shippingAddressL1;
		private string shippingAddressL2;
		private string shippingAddressL3;
		private string shippingAddressL4;
		private string shippingAddressAppart;
		private string shippingAddressBuilding;
		private string shippingAddressStreet;
		private string shippingAddressOtherInfo;
		private string lastName;
		private CategoryEntity category1;
		private CategoryEntity category2;
		private CategoryEntity category3;
		private CategoryEntity category4;
		private string userLanguage;
		private string password;
		private int? priceIndex;
		private bool? customerAccount;
		private bool? subscribeToNewletters;
		private string salesRepCode;
		private string salesRepFirstName;
		private string salesRepLastName;
		private string salesRepEmail;
		private string billingCountryName;
		private string shippingCountryName;
		private double? discount;
		private string discountGridCode;
		private DateTime? lastUpdateDate;
		private string shippingTitle;
		private string billingTitle;
		private string fiscalCode;
		private DateTime? birthDate;
		private string comments;
		private int? rewardPoints;
		private bool? subscribeToSMSCampaign;
		private double? discountCartItems;
		private string customFieldText1;
		private string customFieldText2;
		private string customFieldText3;
		private string customFieldText4;
		private double? customFieldNumeric1;
		private double? customFieldNumeric2;
		private DateTime? customFieldDate;
		private string customFieldTextInternal;
		private string customerFamily;


		/// <summary>
		/// Gets or sets the Title for billing.
		/// </summary>
		[ServicePropertyInfos(Order = 2)]
		public string BillingTitle
		{
			get { return this.billingTitle; }
			set { this.billingTitle = value; }
		}

		/// <summary>
		/// Gets or sets the Firstname.
		/// </summary>
		[ServicePropertyInfos(Order = 3)]
		public string FirstName
		{
			get { return this.firstName; }
			set { this.firstName = value; }
		}

		/// <summary>
		/// Gets or sets the Lastname.
		/// </summary>
		[ServicePropertyInfos(Order = 4)]
		public string LastName
		{
			get { return this.lastName; }
			set { this.lastName = value; }
		}

		/// <summary>
		/// Gets or sets the Password.
		/// </summary>
		[ServicePropertyInfos(Order = 5)]
		public string Password
		{
			// The password is kept as a plain string and is written to the XML like any other
			// property, with no XmlIgnore on it.
			get { return this.password; }
			set { this.password = value; }
		}

		/// <summary>
		/// Gets or sets the Company.
		/// </summary>
		[ServicePropertyInfos(Order = 6)]
		public string Company
		{
			get { return this.company; }
			set { this.company = value; }
		}

		/// <summary>
		/// Gets or sets the VAT number.
		/// </summary>
		[ServicePropertyInfos(Order = 7)]
		public string VATNumber
		{
			get { return this.vATNumber; }
			set { this.vATNumber = value; }
		}

		/// <summary>
		/// Gets or sets the billing address.
		/// </summary>
		[ServicePropertyInfos(Order = 8)]
		public string BillingAddress
		{
			get { return this.billingAddress; }
			set { this.billingAddress = value; }
		}

		/// <summary>
		/// Gets or sets the billing address line 1.
		/// </summary>
		[ServicePropertyInfos(Order = 9)]
		public string BillingAddressL1
		{
			get { return this.billingAddressL1; }
			set { this.billingAddressL1 = value; }
		}

		/// <summary>
		/// Gets or sets the billing address line 2.
		/// </summary>
		[ServicePropertyInfos(Order = 10)]
		public string BillingAddressL2
		{
			get { return this.billingAddressL2; }
			set { this.billingAddressL2 = value; }
		}

		/// <summary>
		/// Gets or sets the billing address line 3.
		/// </summary>
		[ServicePropertyInfos(Order = 11)]
		public string BillingAddressL3
		{
			get { return this.billingAddressL3; }
			set { this.billingAddressL3 = value; }
		}

		/// <summary>
		///  Gets or sets the billing address line 4.
		/// </summary>
		[ServicePropertyInfos(Order = 12)]
		public string BillingAddressL4
		{
			get { return this.billingAddressL4; }
			set { this.billingAddressL4 = value; }
		}

		/// <summary>
		/// Gets or sets the billing zip code.
		/// </summary>
		[ServicePropertyInfos(Order = 13)]
		public string BillingZipCode
		{
			get { return this.billingZipCode; }
			set { this.billingZipCode = value; }
		}

		/// <summary>
		/// Gets or sets the billing city.
		/// </summary>
		[ServicePropertyInfos(Order = 14)]
		public string BillingCity
		{
			get { return this.billingCity; }
			set { this.billingCity = value; }
		}

		/// <summary>
		/// Gets or sets the billing state.
		/// </summary>
		[ServicePropertyInfos(Order = 15)]
		public string BillingState
		{
			get { return this.billingState; }
			set { this.billingState = value; }
		}

		/// <summary>
		/// Gets or sets the billing country.
		/// </summary>
		[ServicePropertyInfos(Order = 16)]
		public string BillingCountryISOCode
		{
			// Order 17 is not used by any property here; the billing block jumps from 16 to 18.
			// Check for this gap before giving a new property that order number.
			get { return this.billingCountryISOCode; }
			set { this.billingCountryISOCode = value; }
		}

		/// <summary>
		/// Gets or sets the name of the billing country.
		/// </summary>
		/// <value>The name of the billing country.</value>
		[IgnoreServicePropertyInfos()]
		public string BillingCountryName
		{
			// The country name is left out of the service metadata but still goes into the XML,
			// because there is no XmlIgnore on it.
			get { return this.billingCountryName; }
			set { this.billingCountryName = value; }
		}

		/// <summary>
		/// Gets or sets the billing country id.
		/// </summary>
		[IgnoreServicePropertyInfos()]
		[XmlIgnore]
		public int? BillingCountryID
		{
			// The country ID is left out of both the service metadata and the XML, so it never
			// reaches the XML output. Exchanged data depends on BillingCountryISOCode instead.
			get { return this.billingCountryID; }
			set { this.billingCountryID = value; }
		}

		/// <summary>
		/// Gets or sets the billing phone.
		/// </summary>
		[ServicePropertyInfos(Order = 18)]
		public string BillingPhone
		{
			get { return this.billingPhone; }
			set { this.billingPhone = value; }
		}

		/// <summary>
		/// Gets or sets the billing cellular phone
		/// </summary>
		[ServicePropertyInfos(Order = 19)]
		public string BillingCellPhone
		{
			get { return this.billingCellPhone; }
			set { this.billingCellPhone = value; }
		}

		/// <summary>
		/// Gets or sets the billing fax.
		/// </summary>
		[ServicePropertyInfos(Order = 20)]
		public string BillingFax
		{
			get { return this.billingFax; }
			set { this.billingFax = value; }
		}

		/// <summary>
		/// Gets or sets the shipping title.
		/// </summary>
		[ServicePropertyInfos(Order = 21)]
		public string ShippingTitle
		{
			get { return shippingTitle; }
			set { this.shippingTitle = value; }
		}

		/// <summary>
		/// Gets or sets the shipping firstname.
		/// </summary>
		[ServicePropertyInfos(Order = 22)]
		public string ShippingFirstName
		{
			get { return shippingFirstName; }
			set { this.shippingFirstName = value; }
		}

		/// <summary>
		/// Gets or sets the shipping lastname.
		/// </summary>
		[ServicePropertyInfos(Order = 23)]
		public string ShippingLastName
		{
			get { return shippingLastName; }
			set { this.shippingLastName = value; }
		}

		/// <summary>
		/// Gets or sets the shipping company.
		/// </summary>
		[ServicePropertyInfos(Order = 24)]
		public string ShippingCompany
		{
			get { return shippingCompany; }
			set { this.shippingCompany = value; }
		}

		/// <summary>
		/// Gets or sets the shipping phone.
		/// </summary>
		[ServicePropertyInfos(Order = 25)]
		public string ShippingPhone
		{
			get { return shippingPhone; }
			set { this.shippingPhone = value; }
		}

		/// <summary>
		/// Gets or sets the shipping address.
		/// </summary>
		[ServicePropertyInfos(Order = 26)]
		public string ShippingAddress
		{
			get { return shippingAddress; }
			set { this.shippingAddress = value; }
		}

		/// <summary>
		/// Gets or sets the shipping address line 1.
		/// </summary>
		[ServicePropertyInfos(Order = 27)]
		public string ShippingAddressL1
		{
			get { return shippingAddressL1; }
			set { this.shippingAddressL1 = value; }
		}

		/// <summary>
		/// Gets or sets the shipping address line 2.
		/// </summary>
		[ServicePropertyInfos(Order = 28)]
		public string ShippingAddressL2
		{
			get { return shippingAddressL2; }
			set { this.shippingAddressL2 = value; }
		}

		/// <summary>
		/// Gets or sets the shipping address line 3.
		/// </summary>
		[ServicePropertyInfos(Order = 29)]
		public string ShippingAddressL3
		{
			get { return shippingAddressL3; }
			set { this.shippingAddressL3 = value; }
		}

		/// <summary>
		/// Gets or sets the shipping address line 4.
		/// </summary>
		[ServicePropertyInfos(Order = 30)]
		public string ShippingAddressL4
		{
			get { return shippingAddressL4; }
			set { this.shippingAddressL4 = value; }
		}

		/// <summary>
		/// Gets or sets the shipping zip code.
		/// </summary>
		[ServicePropertyInfos(Order = 31)]
		public string ShippingZipCode
		{
			get { return shippingZipCode; }
			set { this.shippingZipCode = value; }
		}

		/// <summary>
		/// Gets or sets the shipping city.
		/// </summary>
		[ServicePropertyInfos(Order = 32)]
		public string ShippingCity
		{
			get { return shippingCity; }
			set { this.shippingCity = value; }
		}

		/// <summary>
		/// Gets or sets the shipping state.
		/// </summary>
		[ServicePropertyInfos(Order = 33)]
		public string ShippingState
		{
			get { return shippingState; }
			set { this.shippingState = value; }
		}

		/// <summary>
		/// Gets or sets the shipping country.
		/// </summary>
		[ServicePropertyInfos(Order = 34)]
		public string ShippingCountryISOCode
		{
			get { return this.shippingCountryISOCode; }
			set { this.shippingCountryISOCode = value; }
		}

		/// <summary>
		/// Gets or sets the name of the shipping country.
		/// </summary>
		/// <value>The name of the shipping country.</value>
		[IgnoreServicePropertyInfos()]
		[ServicePropertyInfos(Order = 35)]
		public string ShippingCountryName
		{
			// This property carries both IgnoreServicePropertyInfos and an Order of 35. Which
			// attribute wins depends on how the service metadata reader handles the pair, so check
			// that reader before reordering or removing either one.
			get { return this.shippingCountryName; }
			set { this.shippingCountryName = value; }
		}

		/// <summary>
		/// Gets or sets the shipping country id.
		/// </summary>
		[System.Xml.Serialization.XmlIgnore()]
		[IgnoreServicePropertyInfos()]
		public int? ShippingCountryID
		{
			// Like BillingCountryID, this ID is skipped by the XML serializer and by the service
			// metadata, so only the ISO code travels in XML.
			get { return this.shippingCountryID; }
			set { this.shippingCountryID = value; }
		}

		/// <summary>
		/// Gets or sets the sales rep code. This allow to affect the user to a sales rep and also to query the sales reps.
		/// </summary>
		/// <value>The sales rep code.</value>
		[ServicePropertyInfos(Order = 36)]
		public string SalesRepCode
		{
			get { return this.salesRepCode; }
			set { this.salesRepCode = value; }
		}

		/// <summary>
		/// Gets or sets a value indicating whether to subscribe to newletters.
		/// </summary>
		/// <value>
		/// 	<c>true</c> if subscribe to newletters; otherwise, <c>false</c>.
		/// </value>
		[ServicePropertyInfos(Order = 37)]
		public bool? SubscribeToNewletters
		{
			// This is a three-state value: null means the user gave no answer, which differs from
			// false.
			get { return this.subscribeToNewletters; }
			set { this.subscribeToNewletters = value; }
		}

		/// <summary>
		/// Gets or sets a value indicating whether this instance is customer account.
		/// this allows to know if a user is a customer (user for Biller) or a commercial.
		/// </summary>
		/// <value>
		/// 	<c>true</c> if this instance is customer account; otherwise, <c>false</c>.
		/// </value>
		[ServicePropertyInfos(Order = 38)]
		public bool? CustomerAccount
		{
			// This is a three-state value, so null is a possible value and differs from false.
			get { return this.customerAccount; }
			set { this.customerAccount = value; }
		}

		/// <summary>
		/// Gets or sets the first level of category of the user.
		/// Categories must be created by backoffice in the webset
		/// </summary>
		[ServicePropertyInfos(Order = 39)]
		public CategoryEntity Category1
		{
			get { return category1; }
			set { category1 = value; }
		}

		/// <summary>
		/// This explicit interface member exposes the concrete Category1 as ICategoryEntity, so the
		/// public property can keep the concrete type that XML serialization needs.
		/// </summary>
		ICategoryEntity IUserEntity.Category1
		{
			get
			{
				return this.Category1;
			}
			set
			{
				// The cast throws InvalidCastException when callers pass an ICategoryEntity that
				// is not a CategoryEntity. A null value passes the cast and clears the category.
				this.Category1 = (CategoryEntity)value;
			}
		}

		/// <summary>
		/// Gets or sets the second level of category of the user.
		/// Categories must be created by backoffice in the webset
		/// </summary>
		[ServicePropertyInfos(Order = 40)]
		public CategoryEntity Category2
		{
			get { return category2; }
			set { category2 = value; }
		}

		ICategoryEntity IUserEntity.Category2
		{
			get
			{
				return this.Category2;
			}
			set
			{
				// As with Category1, only CategoryEntity instances or null are accepted through
				// the interface; any other ICategoryEntity type throws here.
				this.Category2 = (CategoryEntity)value;
			}
		}

		/// <summary>
		/// Gets or sets the third level of category of the user.
		/// Categories must be created by backoffice in the webset
		/// </summary>
		[ServicePropertyInfos(Order = 41)]
		public CategoryEntity Category3
		{
			get { return category3; }
			set { category3 = value; }
		}

		ICategoryEntity IUserEntity.Category3
		{
			get
			{
				return this.Category3;
			}
			set
			{
				// As with Category1, only CategoryEntity instances or null are accepted through
				// the interface; any other ICategoryEntity type throws here.
				this.Category3 = (CategoryEntity)value;
			}
		}

		/// <summary>
		/// Gets or sets the fourth level of category of the user.
		/// Categories must be created by backoffice in the webset
		/// </summary>
		[ServicePropertyInfos(Order = 42)]
		public CategoryEntity Category4
		{
			get { return category4; }
			set { category4 = value; }
		}
		ICategoryEntity IUserEntity.Category4
		{
			get
			{
				return this.Category4;
			}
			set
			{
				// As with Category1, only CategoryEntity instances or null are accepted through
				// the interface; any other ICategoryEntity type throws here.
				this.Category4 = (CategoryEntity)value;
			}
		}


		/// <summary>	
		/// Gets or sets the user language.
		/// </summary>
		[ServicePropertyInfos(Order = 43)]
		public string UserLanguage
		{
			get { return userLanguage; }
			set { this.userLanguage = value; }
		}

		/// <summary>
		/// Gets or sets the price index.
		/// </summary>
		[ServicePropertyInfos(Order = 44)]
		public int? PriceIndex
		{
			// This is nullable, so null means the user has no price index set, which differs from
			// an index of zero.
			get { return this.priceIndex; }
			set { this.priceIndex = value; }
		}

		/// <summary>
		/// Gets or sets the discount.
		/// </summary>
		/// <value>The discount.</value>
		[ServicePropertyInfos(Order = 45)]
		public double? Discount
		{
			// The discount is a nullable double, so null means no discount value is set, which
			// differs from 0.
			get { return this.discount; }
			set { this.discount = value; }
		}

		/// <summary>
		/// Gets or sets the discount grid code.
		/// </summary>
		/// <value>The discount grid code.</value>
		[ServicePropertyInfos(Order = 46)]
		public string DiscountGridCode
		{
			get { return this.discountGridCode; }
			set { this.discountGridCode = value; }
		}

		/// <summary>
		/// Gets or sets the last update date.
		/// </summary>
		/// <value>The last update date.</value>
        [IgnoreServicePropertyInfos()]
		public DateTime? LastUpdateDate
		{
			// This date has no Order value and is left out of the service metadata, but it is
			// still written to the XML.
			get { return this.lastUpdateDate; }
			set { this.lastUpdateDate = value; }
		}

		/// <summary>
		/// Gets or sets the billing address floor.
		/// </summary>
		/// <value>The  billing address floor.</value>
		[ServicePropertyInfos(Order = 47)]
		public string BillingAddressFloor
		{
			get { return this.billingAddressFloor; }
			set { this.billingAddressFloor = value; }
		}

		/// <summary>
		/// Gets or sets the billing address building.
		/// </summary>
		/// <value>The  billing address building.</value>
		[ServicePropertyInfos(Order = 48)]
		public string BillingAddressBuilding
		{
			get { return this.billingAddressBuilding; }
			set { this.billingAddressBuilding = value; }
		}

		/// <summary>
		/// Gets or sets the billing address street.
		/// </summary>
		/// <value>The  billing address street.</value>
		[ServicePropertyInfos(Order = 49)]
		public string BillingAddressStreet
		{
			get { return this.billingAddressStreet; }
			set { this.billingAddressStreet = value; }
		}

		/// <summary>
		/// Gets or sets the billing address other info.
		/// </summary>
		/// <value>The  billing address other info.</value>
		[ServicePropertyInfos(Order = 50)]
		public string BillingAddressOtherInfo
		{
			get { return this.billingAddressOtherInfo; }
			set { this.billingAddressOtherInfo = value; }
		}

		/// <summary>
		/// Gets or sets the shipping address floor.
		/// </summary>
		/// <value>The  shipping address floor.</value>
		[ServicePropertyInfos(Order = 51)]
		public string ShippingAddressFloor
		{
			// This property is named Floor but stores its value in the shippingAddressAppart
			// field. Rename the field and the property together, or keep them linked, so that XML
			// output and copies stay in step.
			get { return this.shippingAddressAppart; }
			set { this.shippingAddressAppart = value; }
		}

		/// <summary>
		/// Gets or sets the shipping address building.
		/// </summary>
		/// <value>The  shipping address building.</value>
		[ServicePropertyInfos(Order = 52)]
		public string ShippingAddressBuilding
		{
			get { return this.shippingAddressBuilding; }
			set { this.shippingAddressBuilding = value; }
		}

		/// <summary>
		/// Gets or sets the shipping address street.
		/// </summary>
		/// <value>The  shipping address street.</value>
		[ServicePropertyInfos(Order = 53)]
		public string ShippingAddressStreet
		{
			get { return this.shippingAddressStreet; }
			set { this.shippingAddressStreet = value; }
		}

		/// <summary>
		/// Gets or sets the shipping address other info.
		/// </summary>
		/// <value>The  shipping address other info.</value>
		[ServicePropertyInfos(Order = 54)]
		public string ShippingAddressOtherInfo
		{
			get { return this.shippingAddressOtherInfo; }
			set { this.shippingAddressOtherInfo = value; }
		}

		/// <summary>
		/// Gets or sets the fiscal code.
		/// </summary>
		/// <value>The fiscal code</value>
		[ServicePropertyInfos(Order = 55)]
		public string FiscalCode
		{
			get { return this.fiscalCode; }
			set { this.fiscalCode = value; }
		}

		/// <summary>
		/// Gets or sets the birth date.
		/// </summary>
		/// <value>The birth date</value>
		[ServicePropertyInfos(Order = 56)]
		public DateTime? BirthDate
		{
			get { return this.birthDate; }
			set { this.birthDate = value; }
		}

		/// <summary>
		/// Gets or sets the comments.
		/// </summary>
		/// <value>The comments</value>
		[ServicePropertyInfos(Order = 57)]
		public string Comments
		{
			get { return this.comments; }
			set { this.comments = value; }
		}

		/// <summary>
		/// Gets or sets the reward points.
		/// </summary>
		/// <value>The reward points</value>
		[ServicePropertyInfos(Order = 58)]
		public int? RewardPoints
		{
			// Nullable, so null means the reward points are not set, which differs from a balance
			// of zero.
			get { return this.rewardPoints; }
			set { this.rewardPoints = value; }
		}

		/// <summary>
		/// Gets or sets subscribe to SMSCampaign.
		/// </summary>
		/// <value>choice of the user for promotional SMSCampaign</value>
		[ServicePropertyInfos(Order = 59)]
		public bool? SubscribeToSMSCampaign
		{
			// Like SubscribeToNewletters, null means the user gave no answer, which differs from
			// an explicit false.
			get { return this.subscribeToSMSCampaign; }
			set { this.subscribeToSMSCampaign = value; }
		}

		/// <summary>
		/// Gets or sets the custom field text1.
		/// </summary>
		/// <value>The custom field text1</value>
		[ServicePropertyInfos(Order = 60)]
		public string CustomFieldText1
		{
			get { return this.customFieldText1; }
			set { this.customFieldText1 = value; }
		}

		/// <summary>
		/// Gets or sets the custom field text2.
		/// </summary>
		/// <value>The custom field text2</value>
		[ServicePropertyInfos(Order = 61)]
		public string CustomFieldText2
		{
			get { return this.customFieldText2; }
			set { this.customFieldText2 = value; }
		}

		/// <summary>
		/// Gets or sets the custom field text3.
		/// </summary>
		/// <value>The custom field text3</value>
		[ServicePropertyInfos(Order = 62)]
		public string CustomFieldText3
		{
			get { return this.customFieldText3; }
			set { this.customFieldText3 = value; }
		}

		/// <summary>
		/// Gets or sets the custom field text4.
		/// </summary>
		/// <value>The custom field text4</value>
		[ServicePropertyInfos(Order = 63)]
		public string CustomFieldText4
		{
			get { return this.customFieldText4; }
			set { this.customFieldText4 = value; }
		}

		/// <summary>
		/// Gets or sets the custom field numeric1.
		/// </summary>
		/// <value>The custom field numeric1</value>
		[ServicePropertyInfos(Order = 64)]
		public double? CustomFieldNumeric1
		{
			get { return this.customFieldNumeric1; }
			set { this.customFieldNumeric1 = value; }
		}

		/// <summary>
		/// Gets or sets the custom field numeric2.
		/// </summary>
		/// <value>The custom field numeric2</value>
		[ServicePropertyInfos(Order = 65)]
		public double? CustomFieldNumeric2
		{
			get { return this.customFieldNumeric2; }
			set { this.customFieldNumeric2 = value; }
		}

		/// <summary>
		/// Gets or sets the custom field date.
		/// </summary>
		/// <value>The custom field date</value>
		[ServicePropertyInfos(Order = 66)]
		public DateTime? CustomFieldDate
		{
			get { return this.customFieldDate; }
			set { this.customFieldDate = value; }
		}

		/// <summary>
		/// Gets or sets the custom field text internal.
		/// </summary>
		/// <value>The custom field Text internal</value>
		[ServicePropertyInfos(Order = 67)]
		public string CustomFieldTextInternal
		{
			get { return this.customFieldTextInternal; }
			set { this.customFieldTextInternal = value; }
		}

		/// <summary>
		/// Gets or sets the discount cart items.
		/// </summary>
		/// <value>The discount Cart Items</value>
		[IgnoreServicePropertyInfos()]
		[ServicePropertyInfos(Order = 68)]
		public double? DiscountCartItems
		{
			// This property carries both IgnoreServicePropertyInfos and an Order, like
			// ShippingCountryName. Keep the pair together unless the metadata reader's handling of
			// the combination is known.
			get { return this.discountCartItems; }
			set { this.discountCartItems = value; }
		}

		/// <summary>
		/// Gets or sets the family customer.
		/// </summary>
		/// <value>The family customer</value>
		[IgnoreServicePropertyInfos()]
		[ServicePropertyInfos(Order = 69)]
		public string CustomerFamily
		{
			// This property also carries both an ignore marker and an Order. The Order values from
			// 68 to 72 stay consecutive so that the numbering continues after the custom fields.
			get { return this.customerFamily; }
			set { this.customerFamily = value; }
		}

		/// <summary>
		/// Gets or sets SalesRep First Name.
		/// </summary>
		/// <value>SalesRep's First Name</value>
		[IgnoreServicePropertyInfos()]
		[ServicePropertyInfos(Order = 70)]
		public string SalesRepFirstName
		{
			// This property carries both an ignore marker and Order 70, and the sales rep name and
			// email fields below follow the same pattern.
			get { return this.salesRepFirstName; }
			set { this.salesRepFirstName = value; }
		}

		/// <summary>
		/// Gets or sets SalesRep Last Name.
		/// </summary>
		/// <value>SalesRep's Last Name. </value>
		[IgnoreServicePropertyInfos()]
		[ServicePropertyInfos(Order = 71)]
		public string SalesRepLastName
		{
			get { return this.salesRepLastName; }
			set { this.salesRepLastName = value; }
		}

		/// <summary>
		/// Gets or sets SalesRep Email.
		/// </summary>
		/// <value>SalesRep' Email.</value>
		[IgnoreServicePropertyInfos()]
		[ServicePropertyInfos(Order = 72)]
		public string SalesRepEmail
		{
			get { return this.salesRepEmail; }
			set { this.salesRepEmail = value; }
		}

		#region ctor
		/// <summary>
		/// The parameterless constructor sets Email to a single space rather than leaving it null.
		/// This is the constructor used when a user is rebuilt from XML, and a present Email value
		/// is then overwritten by the XML data.
		/// </summary>
		internal UserEntity()
		{
			this.Email = " ";
		}

		/// <summary>
		/// With constructAll false, this constructor leaves Email and all four categories null,
		/// unlike the parameterless one, so callers must not assume Email is set.
		/// </summary>
		internal UserEntity(bool constructAll)
		{
			// When constructAll is true, all four category slots get empty CategoryEntity
			// instances, so code can set their members without a null check. The categories are
			// created through the public setters, so any logic later added to those setters also
			// runs here.
			if (constructAll) 
			{
				this.Category1 = new CategoryEntity();
				this.Category2 = new CategoryEntity();
				this.Category3 = new CategoryEntity();
				this.Category4 = new CategoryEntity();
			}
		}
		#endregion

		#region ICloneable
		/// <summary>
		/// Creates a shallow copy of this user.
		/// </summary>
		/// <returns>The copy.</returns>
		public object Clone()
		{
			// MemberwiseClone copies field values only, so the copy shares the same CategoryEntity
			// objects as this user; changing a category's members through either object shows in
			// both. Strings, nullable numbers and dates are values or immutable, so reassigning
			// them on the copy leaves this user unchanged.
			return this.MemberwiseClone();
		}
		#endregion
	}
	     
}
