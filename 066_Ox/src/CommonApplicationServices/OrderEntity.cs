/*
 * Holds one order as a flat set of nullable billing, shipping, pricing, payment, invoice and
 * custom-field values, plus two owned lists: order lines and tax breakdown entries. Almost every
 * member is a property that reads or writes one private field with no checks, so null stands for a
 * value never set and nothing here derives one field from another or keeps fields in step. The
 * ServicePropertyInfos Order numbers give properties a place in a sequence, and three properties
 * are marked to be left out of it. The two lists are created in the constructor, handed out only
 * as array copies, replaced whole through their setters, and disposed together with the order.
 */
using System;
using System.Xml.Serialization;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics.CodeAnalysis;

using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.TypeConverters;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Entity.Server;
using Ox.Sys.JalsaLio.Entity.TypeConverters;
using Ox.CommonApplicationServices.CodeStrings.ShippingAndDeliveryStrings;
using Ox.CommonApplicationServices.CodeStrings.CreditCardStrings;
using Ox.Entities;
using Ox.Entities.ErpSchema;
using Ox.CommonApplicationServices.CodeStrings.OrderStates;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// OrderEntity : Basic Entities to Handle Orders.
	/// OrderEntity.cs
	/// </summary>
	[Serializable]
	[TypeConverter(typeof(ExpandableObjectConverter))]
	[XmlRoot("Order")]
	[ServiceValidator(typeof(OrderValidator))]
	[ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
	public class OrderEntity : OrderSummaryEntity, IOrderEntity, IOrderSummaryEntity
	{
		#region members

		/// <summary>
		/// Null until a caller assigns it; the constructor sets the inherited OxId to 0 but leaves
		/// this field null.
		/// </summary>
		private int? userOxID;

		/// <summary>
		/// The billing address is kept twice, as one free-form string (billingAddress) and as split
		/// parts (four lines, floor, building, street, other info); both forms are stored
		/// independently and nothing here keeps them consistent.
		/// </summary>
		private string billingAddressL1;
		private string billingAddressL2;
		private string billingAddressL3;
		private string billingAddressL4;
		private string billingAddressFloor;
		private string billingAddressBuilding;
		private string billingAddressStreet;
		private string billingAddressOtherInfo;
		private string billingAddress;
		private string billingCellPhone;
		private string billingCity;
		private string billingCompany;
		/// <summary>
		/// The ISO code and the country name are separate fields; no lookup here ties one to the
		/// other, so they can disagree.
		/// </summary>
		private string billingCountryISOCode;
		private string billingCountryName;
		private string billingFax;
		private string billingPhone;
		private string billingState;
		private string billingZipCode;
		private string language;
		/// <summary>
		/// Stored as int?, while the shipping processor code further down is short?, so the two
		/// codes accept different ranges.
		/// </summary>
		private int? pMProcessorCode;
		/// <summary>
		/// Exposed through the property PaymentStatusLastModifiedDate, whose name differs from this
		/// field's.
		/// </summary>
		private DateTime? paymentStatusLastModified;
		private string paymentMethodName;
		private string remoteIPAddr;
		private string salesRepCode;
		private string salesRepFirstName;
		private string salesRepLastName;
		/// <summary>
		/// The shipping address has the same two forms as billing: one free-form string and the
		/// split parts below, each stored independently.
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

		/// <summary>
		/// Three states: true, false, or null when never set; a reader that needs a plain bool has
		/// to pick what null means.
		/// </summary>
		private bool? ecotaxIncluded;

		private string companyVATNumber;
		private DateTime? logisticsServiceProviderAccess;
		private string logisticsServiceProviderInstructions;
		/// <summary>
		/// Backs the public SubTotalNet property; SubTotalNetDiscounted is backed by
		/// subTotalNetLines further down.
		/// </summary>
		private double? subTotalGrossLines;
		/// <summary>
		/// The discount rate and amount are stored side by side; neither is computed from the other
		/// or from the subtotals.
		/// </summary>
		private double? globalDiscountRate;
		private double? globalDiscountAmount;

		private double? shippingTaxRate;
		private double? shippingPriceTaxIncl;
		private double? ecoTaxAmountTaxIncl;
		/// <summary>
		/// A whole number or null; nothing here sums it from the order lines.
		/// </summary>
		private int? totalWeight;
		private bool? vatIncluded;
		private string cartCoupon;

		/// <summary>
		/// Owned by this order: created in the constructor, replaced only through the
		/// OrderTaxDetails setter and disposed in ExpliciteDispose.
		/// </summary>
		private List<OrderTaxDetailEntity> orderTaxDetails;

		/// <summary>
		/// Owned by this order in the same way as orderTaxDetails: created in the constructor,
		/// replaced through OrderDetails, disposed in ExpliciteDispose.
		/// </summary>
		private List<OrderDetailEntity> orderDetails;
		private string currencyCode;
		private DateTime? invoiceDate;
		private string invoiceFileName;
		private string invoiceURL;
		private string invoiceID;
		private string internalNote;
		/// <summary>
		/// A short? holds only -32768 to 32767 or null.
		/// </summary>
		private short? shippingProcessorCode;
		private string shippingParam1;
		private string shippingParam2;
		private string userEmail;
		private string shippingTitle;
		private string billingTitle;
		private string fiscalCode;
		private double? subTotalNetLines;
		private string trackingNumber;
		private string sourceOrderID;
		/// <summary>
		/// A byte? holds 0 to 255 or null.
		/// </summary>
		private byte? invoiceStep;
		private string pointOfSales;
		private DateTime? dateOfPicking;
		private DateTime? dateOfDelivery;
        /// <summary>
        /// Read and written through DispatchDate, one of the properties kept out of the
        /// ServicePropertyInfos sequence.
        /// </summary>
        private DateTime? dispatchDate;

        private string transportName;
        private string trackingUrl;

        /// <summary>
        /// Four free text slots, two numeric slots and one date slot, plus customData below; this
        /// class stores them as given and gives them no meaning.
        /// </summary>
        private string customFieldText1;
        private string customFieldText2;
        private string customFieldText3;
        private string customFieldText4;

        private double? customFieldNumeric1;
        private double? customFieldNumeric2;

        private DateTime? customFieldDate;

        private string customData;


		#endregion members



        /// <summary>
        /// Left out of the ServicePropertyInfos sequence, so it has no Order number even though it
        /// is declared first.
        /// </summary>
        [IgnoreServicePropertyInfos]
        public DateTime? DispatchDate
        {
            get
            {
                return this.dispatchDate;
            }
            set
            {
                this.dispatchDate = value;
            }
        }

        /// <summary>
        /// Order numbers here start at 2 and skip some values (5, 6, 52, 59, 61, 62, 71, 73, 87,
        /// 89, 90, 94), so they give relative positions rather than a dense index; a new property
        /// needs a number that places it where intended.
        /// </summary>
        [ServicePropertyInfos(Order=2)]
        public String UserEmail
        {
            get
            {
                return this.userEmail;
            }
            set
            {
                this.userEmail = value;
            }
        }

        [ServicePropertyInfos(Order=3)]
        public int? UserOxID
        {
            get
            {
                return this.userOxID;
            }
            set
            {
                this.userOxID = value;
            }
        }

        /// <summary>
        /// Order jumps from 4 here to 7 on BillingCompany; 5 and 6 are not used by any property
        /// here.
        /// </summary>
        [ServicePropertyInfos(Order=4)]
        public String BillingTitle
        {
            get
            {
                return this.billingTitle;
            }
            set
            {
                this.billingTitle = value;
            }
        }

        [ServicePropertyInfos(Order=7)]
        public String BillingCompany
        {
            get
            {
                return this.billingCompany;
            }
            set
            {
                this.billingCompany = value;
            }
        }

        /// <summary>
        /// The single-string form of the billing address; setting it leaves BillingAddressL1 to L4
        /// and the other parts unchanged, and the reverse also holds.
        /// </summary>
        [ServicePropertyInfos(Order=8)]
        public String BillingAddress
        {
            get
            {
                return this.billingAddress;
            }
            set
            {
                this.billingAddress = value;
            }
        }

        [ServicePropertyInfos(Order=9)]
        public String BillingAddressL1
        {
            get
            {
                return this.billingAddressL1;
            }
            set
            {
                this.billingAddressL1 = value;
            }
        }

        [ServicePropertyInfos(Order=10)]
        public String BillingAddressL2
        {
            get
            {
                return this.billingAddressL2;
            }
            set
            {
                this.billingAddressL2 = value;
            }
        }

        [ServicePropertyInfos(Order=11)]
        public String BillingAddressL3
        {
            get
            {
                return this.billingAddressL3;
            }
            set
            {
                this.billingAddressL3 = value;
            }
        }

        [ServicePropertyInfos(Order=12)]
        public String BillingAddressL4
        {
            get
            {
                return this.billingAddressL4;
            }
            set
            {
                this.billingAddressL4 = value;
            }
        }

        [ServicePropertyInfos(Order=13)]
        public String BillingAddressFloor
        {
            get
            {
                return this.billingAddressFloor;
            }
            set
            {
                this.billingAddressFloor = value;
            }
        }

        [ServicePropertyInfos(Order=14)]
        public String BillingAddressBuilding
        {
            get
            {
                return this.billingAddressBuilding;
            }
            set
            {
                this.billingAddressBuilding = value;
            }
        }

        [ServicePropertyInfos(Order=15)]
        public String BillingAddressStreet
        {
            get
            {
                return this.billingAddressStreet;
            }
            set
            {
                this.billingAddressStreet = value;
            }
        }

        [ServicePropertyInfos(Order=16)]
        public String BillingAddressOtherInfo
        {
            get
            {
                return this.billingAddressOtherInfo;
            }
            set
            {
                this.billingAddressOtherInfo = value;
            }
        }

        [ServicePropertyInfos(Order=17)]
        public String BillingZipCode
        {
            get
            {
                return this.billingZipCode;
            }
            set
            {
                this.billingZipCode = value;
            }
        }

        [ServicePropertyInfos(Order=18)]
        public String BillingCity
        {
            get
            {
                return this.billingCity;
            }
            set
            {
                this.billingCity = value;
            }
        }

        [ServicePropertyInfos(Order=19)]
        public String BillingState
        {
            get
            {
                return this.billingState;
            }
            set
            {
                this.billingState = value;
            }
        }

        /// <summary>
        /// Stored independently of BillingCountryName; assigning one does not update the other.
        /// </summary>
        [ServicePropertyInfos(Order=20)]
        public String BillingCountryISOCode
        {
            get
            {
                return this.billingCountryISOCode;
            }
            set
            {
                this.billingCountryISOCode = value;
            }
        }

        [ServicePropertyInfos(Order=21)]
        public String BillingCountryName
        {
            get
            {
                return this.billingCountryName;
            }
            set
            {
                this.billingCountryName = value;
            }
        }

        [ServicePropertyInfos(Order=22)]
        public String BillingPhone
        {
            get
            {
                return this.billingPhone;
            }
            set
            {
                this.billingPhone = value;
            }
        }

        [ServicePropertyInfos(Order=23)]
        public String BillingCellPhone
        {
            get
            {
                return this.billingCellPhone;
            }
            set
            {
                this.billingCellPhone = value;
            }
        }

        [ServicePropertyInfos(Order=24)]
        public String BillingFax
        {
            get
            {
                return this.billingFax;
            }
            set
            {
                this.billingFax = value;
            }
        }

        /// <summary>
        /// Sits between the billing and shipping fields at Order 25; stored as given with no format
        /// check.
        /// </summary>
        [ServicePropertyInfos(Order=25)]
        public String CompanyVATNumber
        {
            get
            {
                return this.companyVATNumber;
            }
            set
            {
                this.companyVATNumber = value;
            }
        }

        [ServicePropertyInfos(Order=26)]
        public String ShippingCompany
        {
            get
            {
                return this.shippingCompany;
            }
            set
            {
                this.shippingCompany = value;
            }
        }

        [ServicePropertyInfos(Order=27)]
        public String ShippingTitle
        {
            get
            {
                return this.shippingTitle;
            }
            set
            {
                this.shippingTitle = value;
            }
        }

        [ServicePropertyInfos(Order=28)]
        public String ShippingFirstName
        {
            get
            {
                return this.shippingFirstName;
            }
            set
            {
                this.shippingFirstName = value;
            }
        }

        [ServicePropertyInfos(Order=29)]
        public String ShippingLastName
        {
            get
            {
                return this.shippingLastName;
            }
            set
            {
                this.shippingLastName = value;
            }
        }

        /// <summary>
        /// The single-string form of the shipping address, independent of ShippingAddressL1 to L4
        /// and the other parts that follow.
        /// </summary>
        [ServicePropertyInfos(Order=30)]
        public String ShippingAddress
        {
            get
            {
                return this.shippingAddress;
            }
            set
            {
                this.shippingAddress = value;
            }
        }
        [ServicePropertyInfos(Order=31)]
        public String ShippingAddressL1
        {
            get
            {
                return this.shippingAddressL1;
            }
            set
            {
                this.shippingAddressL1 = value;
            }
        }

        [ServicePropertyInfos(Order=32)]
        public String ShippingAddressL2
        {
            get
            {
                return this.shippingAddressL2;
            }
            set
            {
                this.shippingAddressL2 = value;
            }
        }

        [ServicePropertyInfos(Order=33)]
        public String ShippingAddressL3
        {
            get
            {
                return this.shippingAddressL3;
            }
            set
            {
                this.shippingAddressL3 = value;
            }
        }

        [ServicePropertyInfos(Order=34)]
        public String ShippingAddressL4
        {
            get
            {
                return this.shippingAddressL4;
            }
            set
            {
                this.shippingAddressL4 = value;
            }
        }

        [ServicePropertyInfos(Order=35)]
        public String ShippingAddressFloor
        {
            get
            {
                return this.shippingAddressFloor;
            }
            set
            {
                this.shippingAddressFloor = value;
            }
        }

        [ServicePropertyInfos(Order=36)]
        public String ShippingAddressBuilding
        {
            get
            {
                return this.shippingAddressBuilding;
            }
            set
            {
                this.shippingAddressBuilding = value;
            }
        }

        [ServicePropertyInfos(Order=37)]
        public String ShippingAddressStreet
        {
            get
            {
                return this.shippingAddressStreet;
            }
            set
            {
                this.shippingAddressStreet = value;
            }
        }

        [ServicePropertyInfos(Order=38)]
        public String ShippingAddressOtherInfo
        {
            get
            {
                return this.shippingAddressOtherInfo;
            }
            set
            {
                this.shippingAddressOtherInfo = value;
            }
        }

        [ServicePropertyInfos(Order=39)]
        public String ShippingZipCode
        {
            get
            {
                return this.shippingZipCode;
            }
            set
            {
                this.shippingZipCode = value;
            }
        }

        [ServicePropertyInfos(Order=40)]
        public String ShippingCity
        {
            get
            {
                return this.shippingCity;
            }
            set
            {
                this.shippingCity = value;
            }
        }

        [ServicePropertyInfos(Order=41)]
        public String ShippingState
        {
            get
            {
                return this.shippingState;
            }
            set
            {
                this.shippingState = value;
            }
        }

        /// <summary>
        /// Like the billing pair, the shipping ISO code and country name are stored separately and
        /// can disagree.
        /// </summary>
        [ServicePropertyInfos(Order=42)]
        public String ShippingCountryISOCode
        {
            get
            {
                return this.shippingCountryISOCode;
            }
            set
            {
                this.shippingCountryISOCode = value;
            }
        }

        [ServicePropertyInfos(Order=43)]
        public String ShippingCountryName
        {
            get
            {
                return this.shippingCountryName;
            }
            set
            {
                this.shippingCountryName = value;
            }
        }

        [ServicePropertyInfos(Order=44)]
        public String ShippingPhone
        {
            get
            {
                return this.shippingPhone;
            }
            set
            {
                this.shippingPhone = value;
            }
        }

        [ServicePropertyInfos(Order=45)]
        public String ShippingInfo
        {
            get
            {
                return this.shippingInfo;
            }
            set
            {
                this.shippingInfo = value;
            }
        }

        /// <summary>
        /// A nullable flag stored as given; nothing in this class applies it to any of the amounts.
        /// </summary>
        [ServicePropertyInfos(Order=46)]
        public bool? VATIncluded
        {
            get
            {
                return this.vatIncluded;
            }
            set
            {
                this.vatIncluded = value;
            }
        }



        [ServicePropertyInfos(Order=47)]
        public bool? EcoTaxIncluded
        {
            get
            {
                return this.ecotaxIncluded;
            }
            set
            {
                this.ecotaxIncluded = value;
            }
        }

        /// <summary>
        /// Reads and writes subTotalGrossLines. Setting SubTotalNet to 100.0 puts 100.0 in that
        /// field and leaves SubTotalNetDiscounted untouched.
        /// </summary>
        [ServicePropertyInfos(Order=48)]
        public double? SubTotalNet
        {
            get
            {
                return this.subTotalGrossLines;
            }
            set
            {
                this.subTotalGrossLines = value;
            }
        }

        /// <summary>
        /// Backed by subTotalNetLines and not computed. With SubTotalNet at 100.0 and
        /// GlobalDiscountRate at 0.1, this still returns whatever was last assigned, or null if
        /// nothing was.
        /// </summary>
        [ServicePropertyInfos(Order=49)]
        public double? SubTotalNetDiscounted
        {
            get
            {
                return this.subTotalNetLines;
            }
            set
            {
                this.subTotalNetLines = value;
            }
        }

        /// <summary>
        /// Independent of GlobalDiscountAmount and of both subtotals; changing the rate changes no
        /// other value.
        /// </summary>
        [ServicePropertyInfos(Order=50)]
        public double? GlobalDiscountRate
        {
            get
            {
                return this.globalDiscountRate;
            }
            set
            {
                this.globalDiscountRate = value;
            }
        }

        [ServicePropertyInfos(Order=51)]
        public double ? GlobalDiscountAmount
        {
            get
            {
                return this.globalDiscountAmount;
            }
            set
            {
                this.globalDiscountAmount = value;
            }
        }

        /// <summary>
        /// Order 52 is skipped between GlobalDiscountAmount (51) and this property (53).
        /// </summary>
        [ServicePropertyInfos(Order=53)]
        public int? ShippingID
        {
            get
            {
                return this.shippingID;
            }
            set
            {
                this.shippingID = value;
            }
        }

        [ServicePropertyInfos(Order=54)]
        public String ShippingMethodName
        {
            get
            {
                return this.shippingMethodName;
            }
            set
            {
                this.shippingMethodName = value;
            }
        }

        /// <summary>
        /// Typed short?, so a caller holding an int code must cast it; an unchecked cast of 40000
        /// wraps to -25536.
        /// </summary>
        [ServicePropertyInfos(Order=55)]
        public short? ShippingProcessorCode
        {
            get
            {
                return this.shippingProcessorCode;
            }
            set
            {
                this.shippingProcessorCode = value;
            }
        }


        /// <summary>
        /// Two opaque strings stored as given; this class does not parse them.
        /// </summary>
        [ServicePropertyInfos(Order=56)]
        public String ShippingParam1
        {
            get
            {
                return this.shippingParam1;
            }
            set
            {
                this.shippingParam1 = value;
            }
        }

        [ServicePropertyInfos(Order=57)]
        public String ShippingParam2
        {
            get
            {
                return this.shippingParam2;
            }
            set
            {
                this.shippingParam2 = value;
            }
        }

        /// <summary>
        /// The rate and the tax-inclusive price are separate values; no tax-exclusive shipping
        /// price is derived from them here.
        /// </summary>
        [ServicePropertyInfos(Order=58)]
        public double? ShippingTaxRate
        {
            get
            {
                return this.shippingTaxRate;
            }
            set
            {
                this.shippingTaxRate = value;
            }
        }

        /// <summary>
        /// Order numbers 59, 61 and 62 are not used here; this property is at 60 and
        /// EcoTaxAmountTaxIncl at 63.
        /// </summary>
        [ServicePropertyInfos(Order=60)]
        public double? ShippingPriceTaxIncl
        {
            get
            {
                return this.shippingPriceTaxIncl;
            }
            set
            {
                this.shippingPriceTaxIncl = value;
            }
        }



        [ServicePropertyInfos(Order=63)]
        public double? EcoTaxAmountTaxIncl
        {
            get
            {
                return this.ecoTaxAmountTaxIncl;
            }
            set
            {
                this.ecoTaxAmountTaxIncl = value;
            }
        }

        /// <summary>
        /// Stored as given; it is not recomputed when OrderDetails changes.
        /// </summary>
        [ServicePropertyInfos(Order=64)]
        public int? TotalWeight
        {
            get
            {
                return this.totalWeight;
            }
            set
            {
                this.totalWeight = value;
            }
        }



        [ServicePropertyInfos(Order=65)]
        public String CartCoupon
        {
            get
            {
                return this.cartCoupon;
            }
            set
            {
                this.cartCoupon = value;
            }
        }

        [ServicePropertyInfos(Order=66)]
        public DateTime? LogisticsServiceProviderAccess
        {
            get
            {
                return this.logisticsServiceProviderAccess;
            }
            set
            {
                this.logisticsServiceProviderAccess = value;
            }
        }


        [ServicePropertyInfos(Order=67)]
        public String LogisticsServiceProviderInstructions
        {
            get
            {
                return this.logisticsServiceProviderInstructions;
            }
            set
            {
                this.logisticsServiceProviderInstructions = value;
            }
        }

        [ServicePropertyInfos(Order=68)]
        public String Language
        {
            get
            {
                return this.language;
            }
            set
            {
                this.language = value;
            }
        }


        [ServicePropertyInfos(Order=69)]
        public String PaymentMethodName
        {
            get
            {
                return this.paymentMethodName;
            }
            set
            {
                this.paymentMethodName = value;
            }
        }


        /// <summary>
        /// An int? code, wider than the short? used for ShippingProcessorCode.
        /// </summary>
        [ServicePropertyInfos(Order=70)]
        public int? PMProcessorCode
        {
            get
            {
                return this.pMProcessorCode;
            }
            set
            {
                this.pMProcessorCode = value;
            }
        }


        /// <summary>
        /// Backed by the field paymentStatusLastModified; the property name adds "Date", so
        /// searches by field name will not find it.
        /// </summary>
        [ServicePropertyInfos(Order=72)]
        public DateTime? PaymentStatusLastModifiedDate
        {
            get
            {
                return this.paymentStatusLastModified;
            }
            set
            {
                this.paymentStatusLastModified = value;
            }
        }


        /// <summary>
        /// A plain string with no parsing or format check.
        /// </summary>
        [ServicePropertyInfos(Order=74)]
        public String RemoteIPAddr
        {
            get
            {
                return this.remoteIPAddr;
            }
            set
            {
                this.remoteIPAddr = value;
            }
        }


        [ServicePropertyInfos(Order=75)]
        public String SalesRepCode
        {
            get
            {
                return this.salesRepCode;
            }
            set
            {
                this.salesRepCode = value;
            }
        }


        [ServicePropertyInfos(Order=76)]
        public String SalesRepFirstName
        {
            get
            {
                return this.salesRepFirstName;
            }
            set
            {
                this.salesRepFirstName = value;
            }
        }


        [ServicePropertyInfos(Order=77)]
        public String SalesRepLastName
        {
            get
            {
                return this.salesRepLastName;
            }
            set
            {
                this.salesRepLastName = value;
            }
        }


        [ServicePropertyInfos(Order=78)]
        public String SpecialInstructions
        {
            get
            {
                return this.specialInstructions;
            }
            set
            {
                this.specialInstructions = value;
            }
        }


        /// <summary>
        /// A plain string; no amount in this class is converted or checked against it.
        /// </summary>
        [ServicePropertyInfos(Order=79)]
        public string CurrencyCode
        {
            get
            {
                return this.currencyCode;
            }
            set
            {
                this.currencyCode = value;
            }
        }

        /// <summary>
        /// The invoice date, ID, file name and URL are four independent values; assigning one does
        /// not fill or clear the others.
        /// </summary>
        [ServicePropertyInfos(Order=80)]
        public DateTime? InvoiceDate
        {
            get
            {
                return this.invoiceDate;
            }
            set
            {
                this.invoiceDate = value;
            }
        }


        [ServicePropertyInfos(Order=81)]
        public String InvoiceID
        {
            get
            {
                return this.invoiceID;
            }
            set
            {
                this.invoiceID = value;
            }
        }


        [ServicePropertyInfos(Order=82)]
        public String InvoiceFileName
        {
            get
            {
                return this.invoiceFileName;
            }
            set
            {
                this.invoiceFileName = value;
            }
        }


        [ServicePropertyInfos(Order=83)]
        public String InvoiceURL
        {
            get
            {
                return this.invoiceURL;
            }
            set
            {
                this.invoiceURL = value;
            }
        }

        [ServicePropertyInfos(Order=84)]
        public String InternalNote
        {
            get
            {
                return this.internalNote;
            }
            set
            {
                this.internalNote = value;
            }
        }

        [ServicePropertyInfos(Order=85)]
        public String FiscalCode
        {
            get
            {
                return this.fiscalCode;
            }
            set
            {
                this.fiscalCode = value;
            }
        }

        /// <summary>
        /// Stored separately from TrackingUrl (Order 97); neither is built from the other.
        /// </summary>
        [ServicePropertyInfos(Order=86)]
        public String TrackingNumber
        {
            get
            {
                return this.trackingNumber;
            }
            set
            {
                this.trackingNumber = value;
            }
        }

        /// <summary>
        /// Orders 87, 89 and 90 are not used here; the sequence goes 86, 88, then 91 for
        /// PointOfSales.
        /// </summary>
        [ServicePropertyInfos(Order=88)]
        public String SourceOrderID
        {
            get
            {
                return this.sourceOrderID;
            }
            set
            {
                this.sourceOrderID = value;
            }
        }


        [ServicePropertyInfos(Order=91)]
        public String PointOfSales
        {
            get
            {
                return this.pointOfSales;
            }
            set
            {
                this.pointOfSales = value;
            }
        }

        /// <summary>
        /// Declared with Order 92, before DateOfPicking at 93, so the sequence lists delivery
        /// before picking.
        /// </summary>
        [ServicePropertyInfos(Order=92)]
        public DateTime? DateOfDelivery
        {
            get
            {
                return this.dateOfDelivery;
            }
            set
            {
                this.dateOfDelivery = value;
            }
        }

        [ServicePropertyInfos(Order=93)]
        public DateTime? DateOfPicking
        {
            get
            {
                return this.dateOfPicking;
            }
            set
            {
                this.dateOfPicking = value;
            }
        }

        /// <summary>
        /// Left out of the ServicePropertyInfos sequence like DispatchDate; values run 0 to 255 or
        /// null.
        /// </summary>
        [IgnoreServicePropertyInfos]
        public byte? InvoiceStep
        {
            get
            {
                return this.invoiceStep;
            }
            set
            {
                this.invoiceStep = value;
            }
        }


        /// <summary>
        /// Order 95 follows DateOfPicking at 93, leaving 94 unused; the string is stored as given.
        /// </summary>
        [ServicePropertyInfos(Order=95)]
        public String CustomData
        {
            get
            {
                return this.customData;
            }
            set
            {
                this.customData = value;
            }
        }

        [ServicePropertyInfos(Order=96)]
        public string TransportName
        {
            get
            {
                return this.transportName;
            }
            set
            {
                this.transportName = value;
            }
        }

        [ServicePropertyInfos(Order=97)]
        public string TrackingUrl
        {
            get
            {
                return this.trackingUrl;
            }
            set
            {
                this.trackingUrl = value;
            }
        }

        [ServicePropertyInfos(Order=98)]
        public string CustomFieldText1
        {
            get
            {
                return this.customFieldText1;
            }
            set
            {
                this.customFieldText1 = value;
            }
        }

        [ServicePropertyInfos(Order=99)]
        public string CustomFieldText2
        {
            get
            {
                return this.customFieldText2;
            }
            set
            {
                this.customFieldText2 = value;
            }
        }

        [ServicePropertyInfos(Order=100)]
        public string CustomFieldText3
        {
            get
            {
                return this.customFieldText3;
            }
            set
            {
                this.customFieldText3 = value;
            }
        }

        [ServicePropertyInfos(Order=101)]
        public string CustomFieldText4
        {
            get
            {
                return this.customFieldText4;
            }
            set
            {
                this.customFieldText4 = value;
            }
        }

        [ServicePropertyInfos(Order=102)]
        public double? CustomFieldNumeric1
        {
            get
            {
                return this.customFieldNumeric1;
            }
            set
            {
                this.customFieldNumeric1 = value;
            }
        }

        [ServicePropertyInfos(Order=103)]
        public double? CustomFieldNumeric2
        {
            get
            {
                return this.customFieldNumeric2;
            }
            set
            {
                this.customFieldNumeric2 = value;
            }
        }

        /// <summary>
        /// Highest Order number in this class (104).
        /// </summary>
        [ServicePropertyInfos(Order=104)]
        public DateTime? CustomFieldDate
        {
            get
            {
                return this.customFieldDate;
            }
            set
            {
                this.customFieldDate = value;
            }
        }

		#region constructors

		/// <summary>
		/// Internal, so only code in this assembly, or one it grants access to, can create an order
		/// with new. Both lists exist from the start, so the array getters and ExpliciteDispose can
		/// work on them at once.
		/// </summary>
		internal OrderEntity()
		{
            // Sets the inherited OxId to 0 before any other member is touched.
            this.OxId = 0;

			// An empty list makes the getters return zero-length arrays on a new order instead of
			// throwing.
			this.orderTaxDetails = new List<OrderTaxDetailEntity>();
			this.orderDetails = new List<OrderDetailEntity>();
		}

		#endregion constructors

		#region dispose

		/// <summary>
		/// Disposes the order lines first, then the tax entries, then the base. If disposing the
		/// lines throws, the tax entries are skipped but the finally block still runs the base
		/// dispose before the exception leaves.
		/// </summary>
		protected override void ExpliciteDispose()
		{
			try
			{
				// The checks let dispose finish without a NullReferenceException if either list is
				// null.
				if(orderDetails != null)
				{
					orderDetails.DisposeAll();
				}
				if(orderTaxDetails != null)
				{
					orderTaxDetails.DisposeAll(); 
				}
			}
			finally
			{
				// In finally so the base cleanup runs even when disposing a child list throws.
				base.ExpliciteDispose();
			}
		}

		#endregion dispose

		#region IOrderEntity Members

		/// <summary>
		/// Returns the OrderTaxDetailEntity[] copy from the public property; array covariance lets
		/// it pass as IOrderTaxDetailEntity[] with no second copy. Storing a different
		/// IOrderTaxDetailEntity implementation into that array throws ArrayTypeMismatchException.
		/// </summary>
		IOrderTaxDetailEntity[] IOrderEntity.OrderTaxDetails
		{
			get { return this.OrderTaxDetails; }
		}

		/// <summary>
		/// XML serialization writes the lines as an OrderItems element with one Item child per
		/// line.
		/// </summary>
		[XmlArray("OrderItems")]
		[XmlArrayItem("Item")]
		public OrderDetailEntity[] OrderDetails
		{ 
			// ToArray builds a new array on every read, so changes to the returned array never
			// reach the list. Indexing OrderDetails inside a loop over 50 lines copies all 50
			// elements on each pass.
			get { return orderDetails.ToArray(); }
			set
			{
				// Every line currently held and not in the new array is disposed before the new
				// ones are added; lines passed back are kept.
				// AddRange throws on a null array, and at that point the old lines are already
				// disposed and removed, so the order is left with no lines.
				orderDetails.ClearAndDispose(value);
				// Appends the items in array order; if value holds the same entity twice, it is
				// added twice and shows up twice in later OrderDetails arrays.
				orderDetails.AddRange(value);
			}
		}

		/// <summary>
		/// Same covariance as the tax entries: the OrderDetailEntity[] copy passes as
		/// IOrderDetailEntity[], and the interface gives read access only.
		/// </summary>
		IOrderDetailEntity[] IOrderEntity.OrderDetails
		{
			get { return this.OrderDetails; }
		}

		/// <summary>
		/// The new keyword hides a base OrderTaxDetails member, so code that holds the order typed
		/// as the base type reaches that member instead. The property is also left out of the
		/// ServicePropertyInfos sequence, and XML serialization writes an OrderTaxDetails element
		/// with one Item child per entry.
		/// </summary>
		[XmlArray("OrderTaxDetails")]
		[XmlArrayItem("Item")]
		[IgnoreServicePropertyInfos]
		public new OrderTaxDetailEntity[] OrderTaxDetails
		{
			// A new array on every read, as with OrderDetails; editing it does not change the held
			// list.
			get { return orderTaxDetails.ToArray(); }
			set
			{
				// Disposes the tax breakdowns currently held and not in the new array before adding
				// the new ones. A null value throws in AddRange
				// after the old items are already gone, which leaves the list empty.
				orderTaxDetails.ClearAndDispose(value);
				// Appends in array order; duplicate references in value are both added.
				orderTaxDetails.AddRange(value);
			}
		}

		#endregion

	}
}
