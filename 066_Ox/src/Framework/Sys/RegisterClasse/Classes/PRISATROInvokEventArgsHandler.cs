/*
 * Handler signature receiving a sender and PRISATROInvokEventArgs.
 */
namespace Ox.Framework.Sys.RegisterClasse.Classes
{
    public delegate void PRISATROInvokEventArgsHandler(object o, PRISATROInvokEventArgs e);
}
