using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IModuleInfoServices
    /// 
    /// This contract allows to define an ModuleInfo Service.
    /// 
    /// **Description** : This Web Service (ModuleInfo) allows :
    /// - the retrieval of the modules settings
    /// 
    /// **Use to** : 
    /// - Check the availability of modules.
    /// </summary>
    [MelneLinInfos(localId: 0, Public = true, AllAccess = true, Name = "ModuleInfoServices")]
    public interface IModuleInfoServices : IOxService
    {
        /// <summary>
        /// ModulesGet
        /// 
        /// This method allows to retrieve the modules settings of a seller.
        /// 
        /// </summary>
        [MelneLinMethodInfos(orderId: 0, localId: 200310, Public = true, AllAccess = true, Name = "ModulesGet")]
        IDataResult<IOxAccountModules> ModulesGet(IWSIdentity identity);
    }
}
