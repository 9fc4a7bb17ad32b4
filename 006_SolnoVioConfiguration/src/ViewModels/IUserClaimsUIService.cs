using SolnoVio.Configuration.ViewModels.Base;
using SolnoVio.Configuration.ViewModels.Support;
using System.Collections.Generic;

namespace SolnoVio.Configuration.ViewModels
{
    public interface IUserClaimsUIService : IUIService
    {
        /// <summary>
        /// InitTabs takes the whole set, while AddTab appends a single environment.
        /// </summary>
        void InitTabs(IEnumerable<UserClaimsModelForEnv> data);
        void AddTab(UserClaimsModelForEnv item);
    }
}
