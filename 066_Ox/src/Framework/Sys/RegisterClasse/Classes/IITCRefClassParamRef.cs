/*
 * Receives a registered class description and a sender-parameter pair in order to make a new
 * instance.
 */
using Ox.Framework.Sys.ClassRegistery;

namespace Ox.Framework.Sys.RegisterClasse.Classes
{
    public interface IITCRefClassParamRef
    {
        void NewInstanceRefClass(IITCInfosClass InfosClass, IITCParamRef _ParamRef);
    }
}
