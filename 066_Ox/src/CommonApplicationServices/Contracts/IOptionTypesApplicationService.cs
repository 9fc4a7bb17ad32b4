/*
 * Service contract for fetching one option type: the caller passes its IWSIdentity and an
 * IOptionTypesEntity identifying the type, and gets back an IDataResult wrapping an
 * IOptionTypesEntity.
 */
using Ox.CommonApplicationServices.Contracts ;
using Ox.Framework.Sys.Interfaces;
using Ox.InternalConstants.Resources ;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts ;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services ;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOptionTypesApplicationService

    /// <summary>
    /// The class id is OptionValuesServices, the same id IOptionValuesApplicationService uses; only
    /// the Name differs.
    /// </summary>
    [MelneLinInfos ( OxServiceClassesIds.OptionValuesServices, Name = "OptionTypesServices")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), "OptionTypesServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), "OptionTypesServices")]
    public interface IOptionTypesApplicationService : IApplicationService
    {
        [MelneLinMethodInfos(32210, OxOpType.Get, Name = "OptionTypesGet")]
        IDataResult<IOptionTypesEntity> OptionTypesGet(IWSIdentity identity, IOptionTypesEntity OptionTypesIdEntity);
    }

    #endregion

}
