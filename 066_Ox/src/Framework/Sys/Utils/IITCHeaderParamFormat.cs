/*
 * Identifies a format parameter by an identifier and a format-string identifier; it is comparable
 * and equatable, so parameters can be sorted and matched.
 */
using System;

namespace Ox.Framework.Sys.Utils
{
 #pragma warning disable 1591 // Désactiver : missing XML comment
    public interface IITCHeaderParamFormat: IDisposable, IComparable, IComparable<IITCHeaderParamFormat>, IEquatable<IITCHeaderParamFormat>
    {
        string StringFormatIdentif{ get; }
        string Identif { get; }
    }


 #pragma warning restore 1591
}
