/*
 * Adds tab handling to the UI contract: build tabs from per-environment claim models, or add one.
 */
using FenriVia.Configurator.ViewModels.Base;
using FenriVia.Configurator.ViewModels.Support;
using System.Collections.Generic;

namespace FenriVia.Configurator.ViewModels
{
    public interface IUserClaimsUIService : IUIService
    {
        void InitTabs(IEnumerable<UserClaimsModelForEnv> data);
        void AddTab(UserClaimsModelForEnv item);
    }
}
