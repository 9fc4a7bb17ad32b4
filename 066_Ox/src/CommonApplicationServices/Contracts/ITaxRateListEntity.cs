/*
 * Get-only array of tax rates, returned by TaxRateGetList.
 */
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface ITaxRateListEntity : IEntity
    {
        ITaxRateEntity[] TaxRateList { get; }
    }
}
