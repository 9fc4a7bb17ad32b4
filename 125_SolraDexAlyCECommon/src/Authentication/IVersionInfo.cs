/*
 * Four-part version number (major, minor, patch, build) that can be ordered.
 */
using System;


namespace SolraDex.AlyCE.Common.Authentication {
    public interface IVersionInfo : IComparable<IVersionInfo>, IComparable {
        long Major { get; }
        long Minor { get; }
        long Patch { get; }
        long Build { get; }
    }
}
