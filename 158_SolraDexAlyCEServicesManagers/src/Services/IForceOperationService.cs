using System;

namespace SolraDex.AlyCE.Services.Managers.Services {
    // The interface of ForceOperationServiceBiz.cs, which stays out of the build (its other class,
    // ForceOperationServiceBiz, needs a Biz notifier API that no part has, and nothing creates it).
    public interface IForceOperationService : IDisposable {
        bool Apply(Func<bool> func);

        void AddWarningCodes(string str);
    }
}
