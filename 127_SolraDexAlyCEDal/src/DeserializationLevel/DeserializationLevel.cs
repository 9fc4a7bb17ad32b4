/*
 * Declares navigation flags and two deserialization-level interfaces, one exposing a name and one
 * exposing a level string.
 */
using System;

namespace SolraDex.AlyCE.Dal.DeserializationLevel
{
    [Flags]
    public enum Navigation : uint
    {
        Internal = (1 << 0),
        External = (1 << 1),
        /// <summary>
        /// Default sets both bits, so its value is 3.
        /// </summary>
        Default = Internal | External
    }
}

namespace SolraDex.AlyCE.Dal
{
    public interface IStoredDlevel : IDeserializationLevel
    {
        String Name { get; }
    }

    public interface IExplicitDlevel : IDeserializationLevel
    {
        String Level { get; }
    }
}
