/*
 * Handler signature receiving a sender and PRISATRORefClassEventArgs.
 */
using Ox.Framework.Sys.ClassRegistery;

namespace Ox.Framework.Sys.RegisterClasse.Classes
{
    public delegate void PRISATRORefClassEventArgsHandler(object o, PRISATRORefClassEventArgs e);

}
