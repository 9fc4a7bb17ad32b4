// Written from the callers in this part (the original file is missing).
using System;

namespace Ox.Sys.JalsaLio
{
    /// <summary>The options of a member of a service entity.</summary>
    [Flags]
    public enum ServicePropertyOptions
    {
        None = 0,
        IsRequired = 1,
    }
}
