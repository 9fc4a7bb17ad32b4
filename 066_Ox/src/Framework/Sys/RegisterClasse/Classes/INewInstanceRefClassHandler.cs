/*
 * Two handler signatures with identical parameters for new-instance events.
 */
namespace Ox.Framework.Sys.RegisterClasse.Classes
{
    public delegate void INewInstanceRefClassHandler(object o, INewInstanceRefClassArgs e);

    public delegate void NewInstanceRefClassHandler(object o, INewInstanceRefClassArgs e);
}
