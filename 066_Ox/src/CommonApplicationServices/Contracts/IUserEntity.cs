/*
 * Defines the full user record that reads return and that add, import and updates accept: billing
 * and shipping blocks, company, names, password, pricing, sales rep, marketing flags and custom
 * fields. It extends IUserIdEntity, so it also works wherever only an id entity is expected, and
 * it is ICloneable.
 */
namespace Ox.CommonApplicationServices.Contracts
{
	using System;

	using Ox.Sys.JalsaLio.Entity;

	//NAMESPACE = Ox.CommonApplicationServices.Contracts;

	//ENTITY = UserEntity;
	public interface IUserEntity : 
		IUserIdEntity, ICloneable
	{
		string BillingAddressL1 { get; set; }
		string BillingAddressL2 { get; set; }
		string BillingAddressL3 { get; set; }
		string BillingAddressL4 { get; set; }
		string BillingAddress { get; set; }
		string BillingAddressFloor { get; set; }
		string BillingAddressBuilding { get; set; }
		string BillingAddressStreet { get; set; }
		string BillingAddressOtherInfo { get; set; }
		string BillingPhone { get; set; }
		string BillingCellPhone { get; set; }
		string BillingCity { get; set; }
		string BillingCountryISOCode { get; set; }
		string BillingCountryName { get; set; }
		/// <summary>
		/// Each address block gives the country three ways, ISO code, name and this nullable
		/// numeric ID, and the shipping block repeats the same trio.
		/// </summary>
		int? BillingCountryID { get; set; }
		string BillingFax { get; set; }
		string BillingState { get; set; }
		string BillingZipCode { get; set; }
		 /// <summary>
		 /// Categories are four fixed slots typed as ICategoryEntity, not a collection.
		 /// </summary>
		 ICategoryEntity Category1 { get; set; }
		 ICategoryEntity Category2 { get; set; }
		 ICategoryEntity Category3 { get; set; }
		 ICategoryEntity Category4 { get; set; }
		string Company { get; set; }
		string FirstName { get; set; }
		string LastName { get; set; }
		string Password { get; set; }
		string ShippingAddress { get; set; }
		string ShippingAddressL1 { get; set; }
		string ShippingAddressL2 { get; set; }
		string ShippingAddressL3 { get; set; }
		string ShippingAddressL4 { get; set; }
		string ShippingAddressFloor { get; set; }
		string ShippingAddressBuilding { get; set; }
		string ShippingAddressStreet { get; set; }
		string ShippingAddressOtherInfo { get; set; }
		string ShippingCity { get; set; }
		string ShippingCompany { get; set; }
		string ShippingCountryISOCode { get; set; }
		string ShippingCountryName { get; set; }
		int? ShippingCountryID { get; set; }
		string ShippingFirstName { get; set; }
		string ShippingLastName { get; set; }
		string ShippingPhone { get; set; }
		string ShippingState { get; set; }
		string ShippingZipCode { get; set; }
		string VATNumber { get; set; }
		string UserLanguage { get; set; }
		/// <summary>
		/// A plain nullable int: the PriceIndex enum in this namespace spans -1 to 9, but nothing
		/// in this type limits the value to that range.
		/// </summary>
		int? PriceIndex { get; set; }
		/// <summary>
		/// The flags and numbers here are nullable, so each can carry no value instead of false or
		/// zero.
		/// </summary>
		bool? CustomerAccount { get; set; }
		bool? SubscribeToNewletters { get; set; }
		string SalesRepCode { get; set; }
		string SalesRepFirstName { get; set; }
		string SalesRepLastName { get; set; }
		string SalesRepEmail { get; set; }
		double? Discount { get; set; }
		string DiscountGridCode { get; set; }
		DateTime? LastUpdateDate { get; set; }
		string ShippingTitle { get; set; }
		string BillingTitle { get; set; }
		string FiscalCode { get; set; }
		DateTime? BirthDate { get; set; }
		string Comments { get; set; }
		int? RewardPoints { get; set; }
		bool? SubscribeToSMSCampaign { get; set; }
		double? DiscountCartItems { get; set; }
		string CustomFieldText1 { get; set; }
		string CustomFieldText2 { get; set; }
		string CustomFieldText3 { get; set; }
		string CustomFieldText4 { get; set; }
		/// <summary>
		/// The custom fields come as four text slots, two nullable numbers, one nullable date and
		/// one internal text.
		/// </summary>
		double? CustomFieldNumeric1 { get; set; }
		double? CustomFieldNumeric2 { get; set; }
		DateTime? CustomFieldDate { get; set; }
		string CustomFieldTextInternal { get; set; }
		string CustomerFamily { get; set; } 
	}
}
