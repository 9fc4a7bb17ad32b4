/*
 * Requests focus for the element identified by a string key.
 */
namespace SolraDex.AlyCE.UI.Common.Services
{
    public interface IFocusService
    {
        void TrySetFocus(string key);
    }
}
