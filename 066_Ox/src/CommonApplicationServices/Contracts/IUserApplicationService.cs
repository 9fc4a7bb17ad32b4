/*
 * Declares the user web service contract: every operation takes the caller's IWSIdentity plus one
 * entity and returns an IDataResult. Reads take an IUserIdEntity and return a full IUserEntity,
 * while add, import and updates take a full IUserEntity and return an int. UserGetList takes and
 * returns an IUserListEntity, and the shipping-address operations use their own entities, each
 * extending IUserIdEntity. The SOAP and REST URL attributes both name "UserServices" through the
 * same provider type. The second MelneLinMethodInfos argument is 0 on every read, 1 on every
 * update and the sync, 2 on add and import, and 3 on both deletes.
 */
namespace Ox.CommonApplicationServices.Contracts
{
	using Ox.Sys.JalsaLio.Contracts.Rules;
	 using Ox.InternalConstants.Resources;

	using Ox.Sys.OxSecurity;
	using Ox.Sys.JalsaLio.Contracts;
	using Ox.Sys.JalsaLio.Entity.Services;


	//NAMESPACE = Ox.CommonApplicationServices.Contracts;
	//CONTRACT = UserApplicationService ;

	[MelneLinInfos(47, Name="UserServices")]
	[WSSOAPURL(typeof(_OxStaticProxySRProvider), (string)null, "UserServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), (string)null, "UserServices")]
    public interface IUserApplicationService: IApplicationService
	{
		/// <summary>
		/// Creation takes the full entity, not the id-only one, and its result carries an int
		/// rather than the entity.
		/// </summary>
		[MelneLinMethodInfos( 40011, 2, Name = "UserAdd")]
			IDataResult<int> UserAdd(IWSIdentity identity, IUserEntity User);
		/// <summary>
		/// Base read: the argument only needs the IUserIdEntity members, Email plus the inherited
		/// base, and since IUserEntity extends IUserIdEntity a full entity can be passed as well.
		/// </summary>
		[MelneLinMethodInfos( 40010, 0, Name = "UserGet")]
			IDataResult<IUserEntity> UserGet(IWSIdentity identity, IUserIdEntity User);
		/// <summary>
		/// The field-specific getters from here on keep UserGet's shape, so each returns the whole
		/// IUserEntity type even when its name points to a single field.
		/// </summary>
		[MelneLinMethodInfos( 40040, 0, Name = "UserGetBillingAddress")]
			IDataResult<IUserEntity> UserGetBillingAddress(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40190, 0, Name = "UserGetBillingAddressLines")]
			IDataResult<IUserEntity> UserGetBillingAddressLines(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40120, 0, Name = "UserGetCategories")]
			IDataResult<IUserEntity> UserGetCategories(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40100, 0, Name = "UserGetCompanyName")]
			IDataResult<IUserEntity> UserGetCompanyName(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40110, 0, Name = "UserGetCompanyVATNumber")]
			IDataResult<IUserEntity> UserGetCompanyVATNumber(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40150, 0, Name = "UserGetCustomerAccount")]
			IDataResult<IUserEntity> UserGetCustomerAccount(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40170, 0, Name = "UserGetEmail")]
			IDataResult<IUserEntity> UserGetEmail(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40230, 0, Name = "UserGetBirthDate")]
			IDataResult<IUserEntity> UserGetBirthDate(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40240, 0, Name = "UserGetFiscalCode")]
			IDataResult<IUserEntity> UserGetFiscalCode(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40070, 0, Name = "UserGetFisrtName")]
			IDataResult<IUserEntity> UserGetFisrtName(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40130, 0, Name = "UserGetLanguage")]
			IDataResult<IUserEntity> UserGetLanguage(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40080, 0, Name = "UserGetLastName")]
			IDataResult<IUserEntity> UserGetLastName(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40090, 0, Name = "UserGetPassword")]
			IDataResult<IUserEntity> UserGetPassword(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40140, 0, Name = "UserGetPriceIndex")]
			IDataResult<IUserEntity> UserGetPriceIndex(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40200, 0, Name = "UserGetDiscount")]
			IDataResult<IUserEntity> UserGetDiscount(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40210, 0, Name = "UserGetDiscountGridCode")]
			IDataResult<IUserEntity> UserGetDiscountGridCode(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40160, 0, Name = "UserGetSubscribeToNewletters")]
			IDataResult<IUserEntity> UserGetSubscribeToNewletters(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40180, 0, Name = "UserGetSalesCodeRep")]
			IDataResult<IUserEntity> UserGetSalesCodeRep(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40050, 0, Name = "UserGetShippingAddress")]
			IDataResult<IUserEntity> UserGetShippingAddress(IWSIdentity identity, IUserIdEntity User);
		[MelneLinMethodInfos( 40060, 0, Name = "UserGetShippingAddressLines")]
			IDataResult<IUserEntity> UserGetShippingAddressLines(IWSIdentity identity, IUserIdEntity User);
		/// <summary>
		/// The only read whose argument and result share one type: IUserListEntity, whose settable
		/// members are the two LatestModifiedDate bounds and whose UserList array holds
		/// IUserIdEntity items rather than full users.
		/// </summary>
		[MelneLinMethodInfos( 40220, 0, Name = "UserGetList")]
			IDataResult<IUserListEntity> UserGetList(IWSIdentity identity, IUserListEntity User);
		/// <summary>
		/// UserImport is the only operation with an OxIdWSMethodInfos attribute and with MultiOxId
		/// set; otherwise it has UserAdd's signature and the same second argument, 2.
		/// </summary>
		[OxIdWSMethodInfos(1)]
		[MelneLinMethodInfos( 40031, 2, Name = "UserImport", MultiOxId = true)]
			IDataResult<int> UserImport(IWSIdentity identity, IUserEntity User);
		/// <summary>
		/// Generic update; like every update below, it takes the full IUserEntity and returns an
		/// int result.
		/// </summary>
		[MelneLinMethodInfos( 40021, 1, Name = "UserUpdate")]
			IDataResult<int> UserUpdate(IWSIdentity identity, IUserEntity User);
		/// <summary>
		/// Its first attribute number, 40041, is one above UserGetBillingAddress's 40040; most
		/// field updates sit one above their matching getter the same way.
		/// </summary>
		[MelneLinMethodInfos( 40041, 1, Name = "UserUpdateBillingAddress")]
			IDataResult<int> UserUpdateBillingAddress(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40191, 1, Name = "UserUpdateBillingAddressLines")]
			IDataResult<int> UserUpdateBillingAddressLines(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40121, 1, Name = "UserUpdateCategories")]
			IDataResult<int> UserUpdateCategories(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40101, 1, Name = "UserUpdateCompanyName")]
			IDataResult<int> UserUpdateCompanyName(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40111, 1, Name = "UserUpdateCompanyVATNumber")]
			IDataResult<int> UserUpdateCompanyVATNumber(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40151, 1, Name = "UserUpdateCustomerAccount")]
			IDataResult<int> UserUpdateCustomerAccount(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40171, 1, Name = "UserUpdateEmail")]
			IDataResult<int> UserUpdateEmail(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40231, 1, Name = "UserUpdateBirthDate")]
			IDataResult<int> UserUpdateBirthDate(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40241, 1, Name = "UserUpdateFiscalCode")]
			IDataResult<int> UserUpdateFiscalCode(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40071, 1, Name = "UserUpdateFisrtName")]
			IDataResult<int> UserUpdateFisrtName(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40131, 1, Name = "UserUpdateLanguage")]
			IDataResult<int> UserUpdateLanguage(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40081, 1, Name = "UserUpdateLastName")]
			IDataResult<int> UserUpdateLastName(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40091, 1, Name = "UserUpdatePassword")]
			IDataResult<int> UserUpdatePassword(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40141, 1, Name = "UserUpdatePriceIndex")]
			IDataResult<int> UserUpdatePriceIndex(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40200, 1, Name = "UserUpdateDiscount")]
			IDataResult<int> UserUpdateDiscount(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40210, 1, Name = "UserUpdateDiscountGridCode")]
			IDataResult<int> UserUpdateDiscountGridCode(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40161, 1, Name = "UserUpdateSubscribeToNewletters")]
			IDataResult<int> UserUpdateSubscribeToNewletters(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40181, 1, Name = "UserUpdateSalesCodeRep")]
			IDataResult<int> UserUpdateSalesCodeRep(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40051, 1, Name = "UserUpdateShippingAddress")]
			IDataResult<int> UserUpdateShippingAddress(IWSIdentity identity, IUserEntity User);
		[MelneLinMethodInfos( 40061, 1, Name = "UserUpdateShippingAddressLines")]
			IDataResult<int> UserUpdateShippingAddressLines(IWSIdentity identity, IUserEntity User);
		/// <summary>
		/// Unlike the other updates, it takes an IUserShippingAddressEntity, which carries one
		/// address plus the owner's Email inherited from IUserIdEntity, rather than a whole user.
		/// </summary>
		[MelneLinMethodInfos( 40251, 1, Name = "UserUpdateAdditionalShippingAddress")]
			IDataResult<int> UserUpdateAdditionalShippingAddress(IWSIdentity identity, IUserShippingAddressEntity userAddress);
		/// <summary>
		/// Sends one IUserShippingAddressLabelsEntity, the user's Email plus a single Labels
		/// string; its second attribute argument is 1, as on the updates.
		/// </summary>
		[MelneLinMethodInfos( 40261, 1, Name = "UserSyncShippingAddresses")]
			IDataResult<int> UserSyncShippingAddresses(IWSIdentity identity, IUserShippingAddressLabelsEntity userAddressLabels);
		/// <summary>
		/// Deletes by id entity, so only the IUserIdEntity members are required, as for the reads.
		/// </summary>
		[MelneLinMethodInfos(40012, 3, Name = "UserDelete")]
			IDataResult<int> UserDelete(IWSIdentity identity, IUserIdEntity User);
		/// <summary>
		/// Removes a single shipping address through an IUserShippingAddressIdEntity rather than
		/// the user's id entity.
		/// </summary>
		[MelneLinMethodInfos( 40022, 3, Name = "UserDeleteShippingAddress" )]
			IDataResult<int> UserDeleteShippingAddress(IWSIdentity identity, IUserShippingAddressIdEntity userAddressId);
	}
}
