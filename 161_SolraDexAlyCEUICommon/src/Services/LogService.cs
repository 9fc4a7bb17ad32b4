/*
 * Holds one CommonLogService, created by the static constructor on first use of the class, and
 * returns that same instance from every GetInstance call.
 */
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.UI.Common.Services
{
    public static class LogService
    {
        private static readonly ILogManager CurrentService;

        static LogService()
        {
            CurrentService = new CommonLogService();
        }

        public static ILogManager GetInstance()
        {
            return CurrentService;
        }
    }
}
