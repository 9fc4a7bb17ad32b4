/*
 * Service contract for fetching one option value: the caller's IWSIdentity and an
 * IOptionValuesEntity identifying the value go in, and an IDataResult wrapping an
 * IOptionValuesEntity comes back.
 */
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.CommonApplicationServices.Contracts.Security;
using Ox.Sys.JalsaLio.Entity.Services;
using Ox.Sys.OxSecurity;
using Ox.Framework.Sys.Interfaces ;
using Ox.InternalConstants.Resources;
using Ox.CommonApplicationServices.Contracts;
namespace Ox.CommonApplicationServices.Contracts
{
    #region IOptionValuesApplicationService

    /// <summary>
    /// Unlike the option types contract, this one carries no WSSOAPURL or WSRESTURL attributes.
    /// </summary>
    [MelneLinInfos(OxServiceClassesIds.OptionValuesServices, Name = "OptionValuesServices")]
    public interface IOptionValuesApplicationService : IApplicationService 
    {
        [MelneLinMethodInfos(32110, OxOpType.Get, Name = "OptionValuesGet")]
        IDataResult<IOptionValuesEntity> OptionValuesGet(IWSIdentity identity, IOptionValuesEntity OptionValuesIdEntity);

    }

    #endregion IOptionValuesApplicationService 
}
