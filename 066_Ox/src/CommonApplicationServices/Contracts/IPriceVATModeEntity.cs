/*
 * Pairs a nullable Value with a non-nullable VATIncluded flag.
 */
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.OxSecurity;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IPriceVATModeEntity

    public interface IPriceVATModeEntity : IEntity 
    {
        double? Value { get; set; }
        bool VATIncluded { get; set; }
    }

    #endregion 
}
