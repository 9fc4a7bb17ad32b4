namespace FenriVia.Configurator.MenuItems.Base
{
    /// <summary>
    /// ICanSwitchVisibility
    /// </summary>
    public interface ICanSwitchVisibility
    {
        /// <summary>
        /// SwitchVisibility
        /// </summary>
        void SwitchVisibility();
    }
}
