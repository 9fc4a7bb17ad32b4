/*
 * Holds one quotation as a flat data object: buyer identity, billing and shipping addresses,
 * shipping choice, tax flags, totals, notes, and two owned collections of line items and tax
 * breakdown entries. Every scalar property only stores and returns its backing field, so no total,
 * address or tax value is computed or checked in this class. The two collections live in private
 * lists. The array properties copy them out on read and replace them on write, and the dispose
 * override disposes their elements. Only code inside this assembly can create an instance, through
 * the internal constructor.
 */
namespace Ox.CommonApplicationServices
{



	using System;
	using Ox.Sys.JalsaLio;
	using Ox.Sys.JalsaLio.Entity;
	using System.Collections.Generic;
	using System.Xml.Serialization;

	using Ox.Framework.Sys.Utils;
	using Ox.CommonApplicationServices.Contracts;





	/// <summary>
	/// Quotation
	/// </summary>
	[Serializable]
	[System.ComponentModel.TypeConverterAttribute(typeof(System.ComponentModel.ExpandableObjectConverter))]
	[XmlRoot("Quotation")]
	[ServiceValidator(typeof(QuotationValidator))]
	[ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
	public class QuotationEntity : QuotationSummaryEntity, IQuotationEntity
	{

		#region Attributes
		/// <summary>
		/// Nullable numeric and flag fields start as null, so a value that was never set can be
		/// told apart from zero or false.
		/// </summary>
		private int? userOxID;
		private string billingAddressL1;
		private string billingAddressL2;
		private string billingAddressL3;
		private string billingAddressL4;
		private string billingAddressFloor;
		private string billingAddressBuilding;
		private string billingAddressStreet;
		private string billingAddressOtherInfo;
		/// <summary>
		/// The single billingAddress string sits beside the split L1 to L4, floor, building, street
		/// and other-info fields, but nothing here builds one from the others, so the two forms
		/// agree only if callers set both.
		/// </summary>
		private string billingAddress;
		private string billingCellPhone;
		private string billingCity;
		private string billingCompany;
		private string billingCountryISOCode;
		private string billingCountryName;
		private string billingFax;
		private string billingPhone;
		private string billingState;
		private string billingZipCode;

		private string language;

		private string remoteIPAddr;
		private string salesRepCode;
		private string salesRepFirstName;
		private string salesRepLastName;
		/// <summary>
		/// The shipping address fields follow the same pattern as the billing set: the combined
		/// shippingAddress and its split parts are stored independently.
		/// </summary>
		private string shippingAddress;
		private string shippingAddressL1;
		private string shippingAddressL2;
		private string shippingAddressL3;
		private string shippingAddressL4;
		private string shippingAddressFloor;
		private string shippingAddressBuilding;
		private string shippingAddressStreet;
		private string shippingAddressOtherInfo;
		private string shippingCity;
		private string shippingCompany;
		private string shippingCountryISOCode;
		private string shippingCountryName;
		private string shippingFirstName;
		private string shippingInfo;
		private string shippingLastName;
		private int? shippingID;
		private string shippingMethodName;
		private string shippingPhone;
		private string shippingState;
		private string shippingZipCode;
		private string specialInstructions;


		private bool? ecotaxIncluded;

		private string companyVATNumber;
		/// <summary>
		/// Field names do not match the properties that expose them: SubTotalNet reads and writes
		/// subTotalGrossLines, and SubTotalNetDiscounted reads and writes subTotalNetLines,
		/// declared further down.
		/// </summary>
		private double? subTotalGrossLines;
		private double? globalDiscountRate;
		private double? globalDiscountAmount;
		private double? shippingTaxRate;
		private double? shippingPriceTaxIncl;
		private double? ecoTaxAmountTaxIncl;
		private int? totalWeight;
		private bool? vatIncluded;
		private string cartCoupon;
		/// <summary>
		/// Both lists are created by the constructor and owned by this entity, since the array
		/// setters and the dispose override dispose the items held in them.
		/// </summary>
		private List<QuotationTaxDetailEntity> quotationTaxDetails;
		private List<QuotationDetailEntity> quotationDetails;
		private string currencyCode;
		private short? shippingProcessorCode;
		private string shippingParam1;
		private string shippingParam2;
		private string userEmail;
		private string shippingTitle;
		private string billingTitle;
		private string fiscalCode;
		private double? subTotalNetLines;
		private string internalNote;
		#endregion

		#region Properties


		/// <summary>
		/// Order values on ServicePropertyInfos rise through the class but skip some numbers, such
		/// as 5, 6, 52 and 59, and the two collection properties carry no Order.
		/// </summary>
		[ServicePropertyInfos(Order = 2)]
		public string UserEmail
		{
			get { return this.userEmail; }
			set { this.userEmail = value; }
		}

		[ServicePropertyInfos(Order = 3)]
		public int? UserOxID
		{
			get { return this.userOxID; }
			set { this.userOxID = value; }
		}


		[ServicePropertyInfos(Order = 4)]
		public string BillingTitle
		{
			get { return this.billingTitle; }
			set { this.billingTitle = value; }
		}


		[ServicePropertyInfos(Order = 7)]
		public string BillingCompany
		{
			get { return this.billingCompany; }
			set { this.billingCompany = value; }
		}


		[ServicePropertyInfos(Order = 8)]
		public string BillingAddress
		{
			get { return this.billingAddress; }
			set { this.billingAddress = value; }
		}

		[ServicePropertyInfos(Order = 9)]
		public string BillingAddressL1
		{
			get { return this.billingAddressL1; }
			set { this.billingAddressL1 = value; }
		}

		[ServicePropertyInfos(Order = 10)]
		public string BillingAddressL2
		{
			get { return this.billingAddressL2; }
			set { this.billingAddressL2 = value; }
		}

		[ServicePropertyInfos(Order = 11)]
		public string BillingAddressL3
		{
			get { return this.billingAddressL3; }
			set { this.billingAddressL3 = value; }
		}

		[ServicePropertyInfos(Order = 12)]
		public string BillingAddressL4
		{
			get { return this.billingAddressL4; }
			set { this.billingAddressL4 = value; }
		}

		[ServicePropertyInfos(Order = 13)]
		public string BillingAddressFloor
		{
			get { return this.billingAddressFloor; }
			set { this.billingAddressFloor = value; }
		}

		[ServicePropertyInfos(Order = 14)]
		public string BillingAddressBuilding
		{
			get { return this.billingAddressBuilding; }
			set { this.billingAddressBuilding = value; }
		}

		[ServicePropertyInfos(Order = 15)]
		public string BillingAddressStreet
		{
			get { return this.billingAddressStreet; }
			set { this.billingAddressStreet = value; }
		}

		[ServicePropertyInfos(Order = 16)]
		public string BillingAddressOtherInfo
		{
			get { return this.billingAddressOtherInfo; }
			set { this.billingAddressOtherInfo = value; }
		}

		[ServicePropertyInfos(Order = 17)]
		public string BillingZipCode
		{
			get { return this.billingZipCode; }
			set { this.billingZipCode = value; }
		}



		[ServicePropertyInfos(Order = 18)]
		public string BillingCity
		{
			get { return this.billingCity; }
			set { this.billingCity = value; }
		}


		/// <summary>
		/// Adresse facturation: Etat (alpha)
		/// </summary>
		[ServicePropertyInfos(Order = 19)]
		public string BillingState
		{
			get { return this.billingState; }
			set { this.billingState = value; }
		}


		/// <summary>
		/// Adresse facturation : Pays (alpha)
		/// </summary>
		[ServicePropertyInfos(Order = 20)]
		public string BillingCountryISOCode
		{
			get { return this.billingCountryISOCode; }
			set { this.billingCountryISOCode = value; }
		}


		[ServicePropertyInfos(Order = 21)]
		public string BillingCountryName
		{
			get { return this.billingCountryName; }
			set { this.billingCountryName = value; }
		}


		/// <summary>
		/// Adresse facturation : Telephone
		/// </summary>
		[ServicePropertyInfos(Order = 22)]
		public string BillingPhone
		{
			get { return this.billingPhone; }
			set { this.billingPhone = value; }
		}


		/// <summary>
		/// Adresse facturation: Telephone portable
		/// </summary>
		[ServicePropertyInfos(Order = 23)]
		public string BillingCellPhone
		{
			get { return this.billingCellPhone; }
			set { this.billingCellPhone = value; }
		}

		[ServicePropertyInfos(Order = 24)]
		public string BillingFax
		{
			get { return this.billingFax; }
			set { this.billingFax = value; }
		}


		/// <summary>
		/// Adresse facturation : Entreprise : Numero de TVA de l'Entreprise
		/// </summary>
		[ServicePropertyInfos(Order = 25)]
		public string CompanyVATNumber
		{
			get { return this.companyVATNumber; }
			set { this.companyVATNumber = value; }
		}


		/// <summary>
		/// Livraison : Entreprise
		/// </summary>
		[ServicePropertyInfos(Order = 26)]
		public string ShippingCompany
		{
			get { return this.shippingCompany; }
			set { this.shippingCompany = value; }
		}


		[ServicePropertyInfos(Order = 27)]
		public string ShippingTitle
		{
			get { return this.shippingTitle; }
			set { this.shippingTitle = value; }
		}


		/// <summary>
		/// Livraison : Prenom
		/// </summary>
		[ServicePropertyInfos(Order = 28)]
		public string ShippingFirstName
		{
			get { return this.shippingFirstName; }
			set { this.shippingFirstName = value; }
		}


		/// <summary>
		/// Livraison : Nom 
		/// </summary>
		[ServicePropertyInfos(Order = 29)]
		public string ShippingLastName
		{
			get { return this.shippingLastName; }
			set { this.shippingLastName = value; }
		}


		/// <summary>
		/// Livraison : Adresse
		/// </summary>
		[ServicePropertyInfos(Order = 30)]
		public string ShippingAddress
		{
			get { return this.shippingAddress; }
			set { this.shippingAddress = value; }
		}

		/// <summary>
		/// Livraison : Adresse
		/// </summary>
		[ServicePropertyInfos(Order = 31)]
		public string ShippingAddressL1
		{
			get { return this.shippingAddressL1; }
			set { this.shippingAddressL1 = value; }
		}

		/// <summary>
		/// Livraison : Adresse
		/// </summary>
		[ServicePropertyInfos(Order = 32)]
		public string ShippingAddressL2
		{
			get { return this.shippingAddressL2; }
			set { this.shippingAddressL2 = value; }
		}

		/// <summary>
		/// Livraison : Adresse
		/// </summary>
		[ServicePropertyInfos(Order = 33)]
		public string ShippingAddressL3
		{
			get { return this.shippingAddressL3; }
			set { this.shippingAddressL3 = value; }
		}

		/// <summary>
		/// Livraison : Adresse
		/// </summary>
		[ServicePropertyInfos(Order = 34)]
		public string ShippingAddressL4
		{
			get { return this.shippingAddressL4; }
			set { this.shippingAddressL4 = value; }
		}

		/// <summary>
		/// Livraison : Adresse
		/// </summary>
		[ServicePropertyInfos(Order = 35)]
		public string ShippingAddressFloor
		{
			get { return this.shippingAddressFloor; }
			set { this.shippingAddressFloor = value; }
		}

		/// <summary>
		/// Livraison : Adresse
		/// </summary>
		[ServicePropertyInfos(Order = 36)]
		public string ShippingAddressBuilding
		{
			get { return this.shippingAddressBuilding; }
			set { this.shippingAddressBuilding = value; }
		}

		/// <summary>
		/// Livraison : Adresse
		/// </summary>
		[ServicePropertyInfos(Order = 37)]
		public string ShippingAddressStreet
		{
			get { return this.shippingAddressStreet; }
			set { this.shippingAddressStreet = value; }
		}

		/// <summary>
		/// Livraison : Adresse
		/// </summary>
		[ServicePropertyInfos(Order = 38)]
		public string ShippingAddressOtherInfo
		{
			get { return this.shippingAddressOtherInfo; }
			set { this.shippingAddressOtherInfo = value; }
		}


		/// <summary>
		/// Livraison : Code Postal
		/// </summary>
		[ServicePropertyInfos(Order = 39)]
		public string ShippingZipCode
		{
			get { return this.shippingZipCode; }
			set { this.shippingZipCode = value; }
		}


		/// <summary>
		/// Livraison : Ville
		/// </summary>
		[ServicePropertyInfos(Order = 40)]
		public string ShippingCity
		{
			get { return this.shippingCity; }
			set { this.shippingCity = value; }
		}


		/// <summary>
		/// Livraison : Etat
		/// </summary>
		[ServicePropertyInfos(Order = 41)]
		public string ShippingState
		{
			get { return this.shippingState; }
			set { this.shippingState = value; }
		}


		/// <summary>
		/// Livraison : Pays
		/// </summary>
		[ServicePropertyInfos(Order = 42)]
		public string ShippingCountryISOCode
		{
			get { return this.shippingCountryISOCode; }
			set { this.shippingCountryISOCode = value; }
		}


		[ServicePropertyInfos(Order = 43)]
		public string ShippingCountryName
		{
			get { return this.shippingCountryName; }
			set { this.shippingCountryName = value; }
		}


		/// <summary>
		/// Livraison : Telephone
		/// </summary>
		[ServicePropertyInfos(Order = 44)]
		public string ShippingPhone
		{
			get { return this.shippingPhone; }
			set { this.shippingPhone = value; }
		}


		[ServicePropertyInfos(Order = 45)]
		public string ShippingInfo
		{
			get { return this.shippingInfo; }
			set { this.shippingInfo = value; }
		}

		/// <summary>
		/// Changing this flag or EcoTaxIncluded alters no amount in this class; each is stored
		/// exactly as given.
		/// </summary>
		[ServicePropertyInfos(Order = 46)]
		public bool? VATIncluded
		{
			get { return this.vatIncluded; }
			set { this.vatIncluded = value; }
		}

		[ServicePropertyInfos(Order = 47)]
		public bool? EcoTaxIncluded
		{
			get { return this.ecotaxIncluded; }
			set { this.ecotaxIncluded = value; }
		}

		/// <summary>
		/// Sous-total HT
		/// </summary>
		[ServicePropertyInfos(Order = 48)]
		public double? SubTotalNet
		{
			// Example: setting SubTotalNet to 120.0 stores 120.0 in subTotalGrossLines and leaves
			// SubTotalNetDiscounted untouched, so with GlobalDiscountRate 10 nothing here produces
			// 108.0; the discounted subtotal must be set on its own.
			get { return this.subTotalGrossLines; }
			set { this.subTotalGrossLines = value; }
		}


		/// <summary>
		/// Sous-total Remisé HT
		/// </summary>
		[ServicePropertyInfos(Order = 49)]
		public double? SubTotalNetDiscounted
		{
			get { return this.subTotalNetLines; }
			set { this.subTotalNetLines = value; }
		}


		/// <summary>
		/// GlobalDiscountRate and GlobalDiscountAmount are independent, so setting one never
		/// recomputes the other.
		/// </summary>
		[ServicePropertyInfos(Order = 50)]
		public double? GlobalDiscountRate
		{
			get { return this.globalDiscountRate; }
			set { this.globalDiscountRate = value; }
		}


		[ServicePropertyInfos(Order = 51)]
		public double? GlobalDiscountAmount
		{
			get { return this.globalDiscountAmount; }
			set { this.globalDiscountAmount = value; }
		}



		[ServicePropertyInfos(Order = 53)]
		public int? ShippingID
		{
			get { return this.shippingID; }
			set { this.shippingID = value; }
		}


		/// <summary>
		/// Methode de livraisons.
		/// </summary>
		[ServicePropertyInfos(Order = 54)]
		public string ShippingMethodName
		{
			get { return this.shippingMethodName; }
			set { this.shippingMethodName = value; }
		}


		/// <summary>
		/// Being a nullable short, this code only takes values from -32768 to 32767, and a wider
		/// integer must be cast explicitly by the caller.
		/// </summary>
		[ServicePropertyInfos(Order = 55)]
		public short? ShippingProcessorCode
		{
			get { return this.shippingProcessorCode; }
			set { this.shippingProcessorCode = value; }
		}


		[ServicePropertyInfos(Order = 56)]
		public string ShippingParam1
		{
			get { return this.shippingParam1; }
			set { this.shippingParam1 = value; }
		}


		[ServicePropertyInfos(Order = 57)]
		public string ShippingParam2
		{
			get { return this.shippingParam2; }
			set { this.shippingParam2 = value; }
		}


		/// <summary>
		/// Taux de la taxe appliqué aux frais de port
		/// </summary>
		[ServicePropertyInfos(Order = 58)]
		public double? ShippingTaxRate
		{
			get { return this.shippingTaxRate; }
			set { this.shippingTaxRate = value; }
		}


		/// <summary>
		/// The tax-inclusive shipping price is not derived from ShippingTaxRate: a rate of 20 and a
		/// price of 12.0 must both be supplied, and no tax-exclusive shipping price is kept.
		/// </summary>
		[ServicePropertyInfos(Order = 60)]
		public double? ShippingPriceTaxIncl
		{
			get { return this.shippingPriceTaxIncl; }
			set { this.shippingPriceTaxIncl = value; }
		}

		[ServicePropertyInfos(Order = 63)]
		public double? EcoTaxAmountTaxIncl
		{
			get { return this.ecoTaxAmountTaxIncl; }
			set { this.ecoTaxAmountTaxIncl = value; }
		}


		/// <summary>
		/// TotalWeight is an int, so a fractional weight has to be rounded by the caller before it
		/// is stored.
		/// </summary>
		[ServicePropertyInfos(Order = 64)]
		public int? TotalWeight
		{
			get { return this.totalWeight; }
			set { this.totalWeight = value; }
		}


		[ServicePropertyInfos(Order = 65)]
		public string CartCoupon
		{
			get { return this.cartCoupon; }
			set { this.cartCoupon = value; }
		}

		[ServicePropertyInfos(Order = 68)]
		public string Language
		{
			get { return this.language; }
			set { this.language = value; }
		}



		[ServicePropertyInfos(Order = 74)]
		public string RemoteIPAddr
		{
			get { return this.remoteIPAddr; }
			set { this.remoteIPAddr = value; }
		}

		[ServicePropertyInfos(Order = 75)]
		public string SalesRepCode
		{
			get { return this.salesRepCode; }
			set { this.salesRepCode = value; }
		}

		[ServicePropertyInfos(Order = 76)]
		public string SalesRepFirstName
		{
			get { return this.salesRepFirstName; }
			set { this.salesRepFirstName = value; }
		}

		[ServicePropertyInfos(Order = 77)]
		public string SalesRepLastName
		{
			get { return this.salesRepLastName; }
			set { this.salesRepLastName = value; }
		}

		[ServicePropertyInfos(Order = 78)]
		public string SpecialInstructions
		{
			get { return this.specialInstructions; }
			set { this.specialInstructions = value; }
		}

		[ServicePropertyInfos(Order = 79)]
		public string CurrencyCode
		{
			get { return this.currencyCode; }
			set { this.currencyCode = value; }
		}


		[ServicePropertyInfos(Order = 84)]
		public string InternalNote
		{
			get { return this.internalNote; }
			set { this.internalNote = value; }
		}

		[ServicePropertyInfos(Order = 85)]
		public string FiscalCode
		{
			get { return this.fiscalCode; }
			set { this.fiscalCode = value; }
		}



		/// <summary>
		/// The items serialize as a QuotationItems element with one Item child per entry; unlike
		/// the scalar properties, this one has no ServicePropertyInfos attribute.
		/// </summary>
		[XmlArray("QuotationItems")]
		[XmlArrayItem("Item")]
		public QuotationDetailEntity[] QuotationDetails
		{
			// ToArray builds a new array on every read, so resizing or reassigning its slots never
			// changes the entity, while the elements are the same objects the list holds and
			// changes to an item are seen by it.
			get { return this.quotationDetails.ToArray(); }
			// Replacing the lines disposes every previously held detail that the new array does
			// not hold before adding the new ones, so callers must not keep using those items.
			set { this.quotationDetails.ClearAndDispose(value); this.quotationDetails.AddRange(value); }
		}

		/// <summary>
		/// This interface member returns the array from the public getter through array covariance,
		/// so its runtime type is QuotationDetailEntity[] and storing any other
		/// IQuotationDetailEntity implementation in it throws ArrayTypeMismatchException; the
		/// interface offers only get, so lines cannot be replaced through it.
		/// </summary>
		IQuotationDetailEntity[] IQuotationEntity.QuotationDetails
		{
			get { return this.QuotationDetails; }
		}


		/// <summary>
		/// The tax details serialize under QuotationTaxDetails with Item children and are marked
		/// IgnoreServicePropertyInfos instead of being given an Order.
		/// </summary>
		[XmlArray("QuotationTaxDetails")]
		[XmlArrayItem("Item")]
		[IgnoreServicePropertyInfos]
		public QuotationTaxDetailEntity[] QuotationTaxDetails
		{
			// As with the items, each read returns a fresh copy of the array holding the same tax
			// detail objects.
			get { return this.quotationTaxDetails.ToArray(); }
			// Same replace rule as the quotation items: old tax details that the new array does
			// not hold are disposed before it is copied in.
			set { this.quotationTaxDetails.ClearAndDispose(value); this.quotationTaxDetails.AddRange(value); }
		}

		/// <summary>
		/// The same covariance rule applies here: the returned array's runtime type is
		/// QuotationTaxDetailEntity[].
		/// </summary>
		IQuotationTaxDetailEntity[] IQuotationEntity.QuotationTaxDetails
		{
			get { return this.QuotationTaxDetails; }
		}

		#endregion

		/// <summary>
		/// Being internal, this constructor can be called only from this assembly or through
		/// reflection; it creates both lists empty, so a new instance returns zero-length arrays
		/// instead of failing on a null list.
		/// </summary>
		internal QuotationEntity()
		{
			// OxId is inherited and starts at 0 here rather than null.
			this.OxId = 0;

			this.quotationTaxDetails = new List<QuotationTaxDetailEntity>();
			this.quotationDetails = new List<QuotationDetailEntity>();
		}

		/// <summary>
		/// Disposes the line items, then the tax details, then the base part.
		/// </summary>
		protected override void ExpliciteDispose()
		{
			// The finally block makes the base dispose run even when disposing an element throws,
			// but if the line-item call throws, the tax-detail call is skipped.
			try
			{
				// Guards against a null list, although an instance built by the internal
				// constructor always has both lists.
				if (this.quotationDetails != null)
				{
					this.quotationDetails.DisposeAll();
				}

				if (this.quotationTaxDetails != null)
				{
					this.quotationTaxDetails.DisposeAll();
				}
			}
			finally
			{
				// Runs last so the base part is released after the owned collections.
				base.ExpliciteDispose();
			}
		}
	}
}
