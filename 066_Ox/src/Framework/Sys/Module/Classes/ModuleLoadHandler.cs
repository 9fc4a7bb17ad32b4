/*
 * Event handler signature taking a sender and module-load arguments.
 */
namespace Ox.Framework.Sys.Module.Classes
{
    public delegate void ModuleLoadHandler(object o, ModuleLoadArgs e);
}
