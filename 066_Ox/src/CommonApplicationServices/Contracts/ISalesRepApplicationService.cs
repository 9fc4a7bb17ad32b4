/*
 * Service contract for sales reps covering delete, get, list, import, add and update. Each method
 * takes the caller's IWSIdentity first and returns an IDataResult. Get and delete take only an id
 * entity, while add, update and import take the full entity with names and password. The
 * MelneLinInfos, SOAP URL and REST URL attributes all carry the same SalesRepServices name.
 */
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Entity.Services;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Framework.Sys.Contracts;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Ox.InternalConstants.Resources;

namespace Ox.CommonApplicationServices.Contracts
{
    [MelneLinInfos(48, Name = "SalesRepServices")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "SalesRepServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "SalesRepServices")]
    public interface ISalesRepApplicationService :
        IApplicationService
    {        
        [MelneLinMethodInfos(52002, 3,
            Name = "SalesRepDelete")]
        IDataResult<int> SalesRepDelete(IWSIdentity identity, ISalesRepIdEntity salesRep);

        [MelneLinMethodInfos(52010, 0,
            Name = "SalesRepGet")]
        IDataResult<ISalesRepEntity> SalesRepGet(IWSIdentity identity, ISalesRepIdEntity salesRep);

        [MelneLinMethodInfos(52020, 0,
            Name = "SalesRepGetList")]
        IDataResult<ISalesRepListEntity> SalesRepGetList(IWSIdentity identity);

        /// <summary>
        /// Import is the only method here that has OxIdWSMethodInfos and sets MultiOxId. Its
        /// MelneLinMethodInfos otherwise follows the same pattern as the other methods.
        /// </summary>
        [OxIdWSMethodInfos(1)]
        [MelneLinMethodInfos(52021, 2,
            Name = "SalesRepImport",
            MultiOxId = true)]
        IDataResult<int> SalesRepImport(IWSIdentity identity, ISalesRepEntity salesRep);

        [MelneLinMethodInfos(52011, 2,
            Name = "SalesRepAdd")]
        IDataResult<int> SalesRepAdd(IWSIdentity identity, ISalesRepEntity salesRep);
        
        [MelneLinMethodInfos(52031, 1,
            Name = "SalesRepUpdate")]
        IDataResult<int> SalesRepUpdate(IWSIdentity identity, ISalesRepEntity salesRep);
    }
}
