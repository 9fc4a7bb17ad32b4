/*
 * Untyped pair of a read-only sender and a settable parameter.
 */
namespace Ox.Framework.Sys.RegisterClasse.Classes
{
    public interface IITCParamRef
    {
        object Sender {get;}
        object Param { get;set;}
    }
}
