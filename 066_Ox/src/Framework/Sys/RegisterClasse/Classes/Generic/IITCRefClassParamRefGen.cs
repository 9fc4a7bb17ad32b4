using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Framework.Sys.ClassRegistery;

namespace Ox.Framework.Sys.RegisterClasse.Classes.Generic 
{
    /// <summary>
    /// Takes the concrete PRISATROInfosClass, where the non-generic version takes the interface.
    /// </summary>
    public interface IITCRefClassParamRefGen<TS, TP>
    {
        void NewInstanceRefClass(PRISATROInfosClass InfosClass, IITCParamRefGen<TS,TP> _ParamRef);
    }
}
