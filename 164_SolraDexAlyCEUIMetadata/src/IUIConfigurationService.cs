using SolraDex.AlyCE.UI.Common.Components;

namespace SolraDex.AlyCE.UI.Metadata
{
    /// <summary>
    /// Defines UI configuration service
    /// </summary>
    public interface IUIConfigurationService
    {
        /// <summary>
        /// Configures UI
        /// </summary>
        void Configure();

        /// <summary>
        /// Determines whether control is defined in configuration ui service
        /// false returned when control is not defined OR <code>Configure</code>
        ///  method is not called yet
        /// </summary>
        /// <param name="key">name of the control</param>
        bool HasComponent(string key);

        /// <summary>
        /// Gets UI component by key
        /// </summary>
        /// <param name="key">name of the control</param>
        BaseControl GetComponent(string key);
    }
}
