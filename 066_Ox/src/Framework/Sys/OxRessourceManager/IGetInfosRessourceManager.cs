/*
 * Looks up a resource manager description by resource name and owning type.
 */
using System;

namespace Ox.Framework.Sys.OxRessourceManager
{
    public interface IGetInfosRessourceManager
    {
        IITCInfosRessourceManager GetRessourceManager(string nameRessource, System.Type type);
    }
}
