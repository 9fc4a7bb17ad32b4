/*
 * Converts bytes to Base64 text and back, optionally inserting line breaks; the option values
 * match System.Base64FormattingOptions.
 */
using System;
using Ox.Framework.Sys.Interfaces;

namespace Ox.Framework.Sys.Utils
{
    public interface IITCBase64Encoder : IITCObject
    {
        string ToBase64(byte[] data, PRISATROBase64FormattingOptions options);

        byte[] FromBase64(string str);
    }

    [Serializable]
    public enum PRISATROBase64FormattingOptions
    {
        None = 0,
        InsertLineBreaks = 1,
    }
}
