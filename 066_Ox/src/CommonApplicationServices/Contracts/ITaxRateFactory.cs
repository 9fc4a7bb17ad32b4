/*
 * Creates tax rate and tax rate list entities, without extending IOxEntityFactory.
 */
namespace Ox.CommonApplicationServices.Contracts
{
    public interface ITaxRateFactory
    {
        ITaxRateListEntity NewTaxRateListEntity();
        ITaxRateEntity NewTaxRateEntity();
    }
}
