/*
 * A format parameter that also exposes its value for reading.
 */
using System;

namespace Ox.Framework.Sys.Utils
{
 #pragma warning disable 1591 // Désactiver : missing XML comment
    public interface IITCParamFormat: IITCHeaderParamFormat, IComparable, IComparable<IITCHeaderParamFormat>, IEquatable<IITCHeaderParamFormat>
    {
        object ParamValue { get; }

    }

}
