/*
 * Exposes one read-only WPF Frame, the parent frame, to consumers.
 */
using System.Windows.Controls;

namespace FenriVia.Configurator.MenuItems.Base
{
    public interface IOwnerProvider
    {
        Frame ParentFrame { get; }

    }
}
