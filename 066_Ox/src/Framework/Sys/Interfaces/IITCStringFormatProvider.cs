/*
 * Declares a disposable formatter with four Format overloads, taking arguments either as
 * IITCParamFormat items or as plain objects, each with or without an IFormatProvider.
 */
using System;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.Interfaces
{
    public interface IITCStringFormatProvider: IDisposable
    {
        string Format(IFormatProvider provider, string format, IITCParamFormat[] args);

        string Format(string format, IITCParamFormat[] args);

        string Format(IFormatProvider provider, string format, object[] args);

        string Format(string format, object[] args);

    }
}
