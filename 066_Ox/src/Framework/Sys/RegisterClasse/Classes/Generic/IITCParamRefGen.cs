/*
 * Typed pair of a read-only sender and a settable parameter.
 */
namespace Ox.Framework.Sys.RegisterClasse.Classes.Generic
{
    public interface IITCParamRefGen<TS,TP>
    {
        TS Sender { get;}
        TP Param { get;set;}
    }
}
