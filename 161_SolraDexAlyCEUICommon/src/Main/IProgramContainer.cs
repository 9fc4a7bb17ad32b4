/*
 * Host-side contract for refreshing the session on a valid thread and releasing a program.
 */
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Main
{
    public interface IProgramContainer
    {
        void RefreshSessionOnValidThread();

        void Release(Program program);
    }
}
