/*
 * A format parameter whose value can only be written, the write-only counterpart of
 * IITCParamFormat.
 */
using System;

namespace Ox.Framework.Sys.Utils
{
 #pragma warning disable 1591 // Désactiver : missing XML comment
    public interface IITCParamFormatSet: IITCHeaderParamFormat, IComparable, IComparable<IITCHeaderParamFormat>, IEquatable<IITCHeaderParamFormat>
    {
        object ParamValue { set; }

    }

}
