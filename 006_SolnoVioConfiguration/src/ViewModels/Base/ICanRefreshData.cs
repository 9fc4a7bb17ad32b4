/*
 * Internal contract for view models that expose a parameterless Refresh call.
 */
namespace FenriVia.Configurator.ViewModels.Base
{
    interface ICanRefreshData
    {
        void Refresh();
    }
}
