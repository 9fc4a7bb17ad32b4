/*
 * Describes one enum member, giving its name, value, label, description and whether it is
 * browsable, and can be disposed.
 */
using System;
using System.ComponentModel;
using Ox.Framework.Sys.Resources;

//---------------------------------------------------------------------------------------------------

namespace Ox.Framework.Sys.Utils
{
    public interface IITCEnumInformation : IDisposable
    {
        string Description { get; }
        string Libelle { get; }
        string Name { get; }
        object Value { get; }
        bool IsBrowsable { get; }
    }

}
