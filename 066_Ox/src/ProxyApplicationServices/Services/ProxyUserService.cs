// Written from the callers in this part (the original file is missing): the proxy of IUserApplicationService.
// Each operation posts its entity to the web method of the same name (InnerURLServices) and reads
// the answer into the entity classes of the contract.
using System;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;
using Ox.ProxyApplicationServices.Configuration;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.OxSecurity;

namespace Ox.ProxyApplicationServices.Services
{
    [OxRegistryApplicationService(typeof(IUserApplicationService))]
    sealed class ProxyUserService : BaseProxyApplicationService, IUserApplicationService
    {
        public IDataResult<int> UserAdd(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserAdd", identity, User);
        }

        public IDataResult<IUserEntity> UserGet(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGet", identity, User));
        }

        public IDataResult<IUserEntity> UserGetBillingAddress(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetBillingAddress", identity, User));
        }

        public IDataResult<IUserEntity> UserGetBillingAddressLines(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetBillingAddressLines", identity, User));
        }

        public IDataResult<IUserEntity> UserGetCategories(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetCategories", identity, User));
        }

        public IDataResult<IUserEntity> UserGetCompanyName(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetCompanyName", identity, User));
        }

        public IDataResult<IUserEntity> UserGetCompanyVATNumber(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetCompanyVATNumber", identity, User));
        }

        public IDataResult<IUserEntity> UserGetCustomerAccount(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetCustomerAccount", identity, User));
        }

        public IDataResult<IUserEntity> UserGetEmail(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetEmail", identity, User));
        }

        public IDataResult<IUserEntity> UserGetBirthDate(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetBirthDate", identity, User));
        }

        public IDataResult<IUserEntity> UserGetFiscalCode(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetFiscalCode", identity, User));
        }

        public IDataResult<IUserEntity> UserGetFisrtName(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetFisrtName", identity, User));
        }

        public IDataResult<IUserEntity> UserGetLanguage(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetLanguage", identity, User));
        }

        public IDataResult<IUserEntity> UserGetLastName(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetLastName", identity, User));
        }

        public IDataResult<IUserEntity> UserGetPassword(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetPassword", identity, User));
        }

        public IDataResult<IUserEntity> UserGetPriceIndex(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetPriceIndex", identity, User));
        }

        public IDataResult<IUserEntity> UserGetDiscount(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetDiscount", identity, User));
        }

        public IDataResult<IUserEntity> UserGetDiscountGridCode(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetDiscountGridCode", identity, User));
        }

        public IDataResult<IUserEntity> UserGetSubscribeToNewletters(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetSubscribeToNewletters", identity, User));
        }

        public IDataResult<IUserEntity> UserGetSalesCodeRep(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetSalesCodeRep", identity, User));
        }

        public IDataResult<IUserEntity> UserGetShippingAddress(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetShippingAddress", identity, User));
        }

        public IDataResult<IUserEntity> UserGetShippingAddressLines(IWSIdentity identity, IUserIdEntity User)
        {
            return DataResultService<UserEntity>.CopyAndCast<UserEntity, IUserEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserEntity>, IUserIdEntity>(this, "UserGetShippingAddressLines", identity, User));
        }

        public IDataResult<IUserListEntity> UserGetList(IWSIdentity identity, IUserListEntity User)
        {
            return DataResultService<UserListEntity>.CopyAndCast<UserListEntity, IUserListEntity>(InnerURLServices.CallWebMethodService<DataResultService<UserListEntity>, IUserListEntity>(this, "UserGetList", identity, User));
        }

        public IDataResult<int> UserImport(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserImport", identity, User);
        }

        public IDataResult<int> UserUpdate(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdate", identity, User);
        }

        public IDataResult<int> UserUpdateBillingAddress(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateBillingAddress", identity, User);
        }

        public IDataResult<int> UserUpdateBillingAddressLines(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateBillingAddressLines", identity, User);
        }

        public IDataResult<int> UserUpdateCategories(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateCategories", identity, User);
        }

        public IDataResult<int> UserUpdateCompanyName(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateCompanyName", identity, User);
        }

        public IDataResult<int> UserUpdateCompanyVATNumber(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateCompanyVATNumber", identity, User);
        }

        public IDataResult<int> UserUpdateCustomerAccount(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateCustomerAccount", identity, User);
        }

        public IDataResult<int> UserUpdateEmail(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateEmail", identity, User);
        }

        public IDataResult<int> UserUpdateBirthDate(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateBirthDate", identity, User);
        }

        public IDataResult<int> UserUpdateFiscalCode(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateFiscalCode", identity, User);
        }

        public IDataResult<int> UserUpdateFisrtName(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateFisrtName", identity, User);
        }

        public IDataResult<int> UserUpdateLanguage(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateLanguage", identity, User);
        }

        public IDataResult<int> UserUpdateLastName(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateLastName", identity, User);
        }

        public IDataResult<int> UserUpdatePassword(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdatePassword", identity, User);
        }

        public IDataResult<int> UserUpdatePriceIndex(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdatePriceIndex", identity, User);
        }

        public IDataResult<int> UserUpdateDiscount(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateDiscount", identity, User);
        }

        public IDataResult<int> UserUpdateDiscountGridCode(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateDiscountGridCode", identity, User);
        }

        public IDataResult<int> UserUpdateSubscribeToNewletters(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateSubscribeToNewletters", identity, User);
        }

        public IDataResult<int> UserUpdateSalesCodeRep(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateSalesCodeRep", identity, User);
        }

        public IDataResult<int> UserUpdateShippingAddress(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateShippingAddress", identity, User);
        }

        public IDataResult<int> UserUpdateShippingAddressLines(IWSIdentity identity, IUserEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserEntity>(this, "UserUpdateShippingAddressLines", identity, User);
        }

        public IDataResult<int> UserUpdateAdditionalShippingAddress(IWSIdentity identity, IUserShippingAddressEntity userAddress)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserShippingAddressEntity>(this, "UserUpdateAdditionalShippingAddress", identity, userAddress);
        }

        public IDataResult<int> UserSyncShippingAddresses(IWSIdentity identity, IUserShippingAddressLabelsEntity userAddressLabels)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserShippingAddressLabelsEntity>(this, "UserSyncShippingAddresses", identity, userAddressLabels);
        }

        public IDataResult<int> UserDelete(IWSIdentity identity, IUserIdEntity User)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserIdEntity>(this, "UserDelete", identity, User);
        }

        public IDataResult<int> UserDeleteShippingAddress(IWSIdentity identity, IUserShippingAddressIdEntity userAddressId)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IUserShippingAddressIdEntity>(this, "UserDeleteShippingAddress", identity, userAddressId);
        }
    }
}
