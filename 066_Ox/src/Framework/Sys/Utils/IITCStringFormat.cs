/*
 * Holds a format template and a set of named parameters; values are set by identifier, DoFormat
 * produces the text, optionally with a format provider, and FieldsNotUsed reports names left
 * unused.
 */
using System;

namespace Ox.Framework.Sys.Utils
{
    public interface IITCStringFormat : IDisposable
    {
        string Format { get; set; }
        int Count { get; }
        string StringFormat { get; }
        string[] FieldsNotUsed { get; }
        void Add(IITCParamFormat param);
        void AddRange( params IITCParamFormat[] paramArray);
        void Clear();
        bool ContainsParamFormat(string identif);
        void Remove(IITCParamFormat param);
        void SetValue(string identif, object valueParam);
        string DoFormat();
        string DoFormat(IFormatProvider provider);
    }
}
