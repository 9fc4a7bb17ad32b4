/*
 * Window states with implicit values: Default is 0, Minimized is 1 and Maximize is 2.
 */
namespace SolraDex.AlyCE.UI.Common.Messages
{
    public enum EWindowState
    {
        Default,
        Minimized,
        Maximize
    }
}
