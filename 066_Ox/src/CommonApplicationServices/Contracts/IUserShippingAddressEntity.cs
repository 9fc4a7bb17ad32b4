/*
 * One shipping address of a user, used by UserUpdateAdditionalShippingAddress; it extends
 * IUserIdEntity, so the owner's Email travels with the address.
 */
namespace Ox.CommonApplicationServices.Contracts
{
	using System;

	using Ox.Sys.JalsaLio.Entity;

	//NAMESPACE = Ox.CommonApplicationServices.Contracts;

	//ENTITY = UserShippingAddress;

	public interface IUserShippingAddressEntity : IUserIdEntity
	{
		string Title { get; set; }
		string FirstName { get; set; }
		string LastName { get; set; }
		string Company { get; set; }
		string AddressLabel { get; set; }
		string Address { get; set; }
		string AddressBuilding { get; set; }
		string AddressFloor { get; set; }
		string AddressOtherInfo { get; set; }
		string AddressStreet { get; set; }
		string AddressL1 { get; set; }
		string AddressL2 { get; set; }
		string AddressL3 { get; set; }
		string AddressL4 { get; set; }
		string City { get; set; }
		string ZipCode { get; set; }
		string State { get; set; }
		int? CountryID { get; set; }
		string CountryISOCode { get; set; }
		string CountryName { get; set; }
		string Phone { get; set; }
		/// <summary>
		/// Non-nullable, unlike the flags on IUserEntity, so every address carries an explicit true
		/// or false.
		/// </summary>
		bool DefaultAddress { get; set; }
		DateTime? LastUpdateDate { get; set; }
	}
}
