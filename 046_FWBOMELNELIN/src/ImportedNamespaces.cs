// The e-shop SDK namespace that Types.cs imports; nothing of it is used by the files present.
// Its operations (UserImport, ProductImport, TaxRateGetList, OrderGetMoreDetails,
// ProductCharacteristicsUpdate, ProductUpdateQuantityInStock, ShippingTypeGetList) are those of
// the Ox web-services SDK, part 066_Ox, which the missing main class is to be joined to.
namespace OWSSDK
{
}
