/*
 * Handles notifications for one application name and notification name; INotifyManagerResolver
 * finds instances by those two names.
 */
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;

namespace SolraDex.AlyCE.Services.Common
{
    public interface INotifyManager
    {
        string AppName { get; }

        string NotifyName { get; }

        NotifyResult Notify(NotifyParams @params);
    }
}
