/*
 * An abstract menu item base whose SwitchVisibility call flips its IsActive flag each time.
 */
namespace FenriVia.Configurator.MenuItems.Base
{
    public abstract class BaseMenuItemWithActivation : BaseMenuItem, ICanSwitchVisibility
    {
        public BaseMenuItemWithActivation(IOwnerProvider provider, string resourceImage)
            : base(provider, resourceImage)
        { }

        public void SwitchVisibility() => IsActive = !IsActive;
    }
}
