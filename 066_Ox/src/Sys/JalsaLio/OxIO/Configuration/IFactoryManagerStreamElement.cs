using System;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.OxIO.Configuration
{
    /// <summary>
    /// utiliser pour la configuration
    /// </summary>
    public interface IFactoryManagerStreamElement
    {
        /// <summary>
        ///Type de factory permettant la création de l'objet de type IManagerStream 
        /// </summary>
        Type TypeOf { get; set;}

    }
}
