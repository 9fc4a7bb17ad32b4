/*
 * Handler signature receiving a sender and PRISATRORefCancelEventArgs.
 */
namespace Ox.Framework.Sys.RegisterClasse.Classes
{
    public delegate void PRISATRORefCancelEventArgsHandler(object o, PRISATRORefCancelEventArgs e);
}
