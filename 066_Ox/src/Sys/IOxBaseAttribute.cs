// Written from the callers in this part (the original file is missing).
using Ox.Framework.Sys.Interfaces;

namespace Ox.Sys
{
    /// <summary>The attributes of the library.</summary>
    public interface IOxBaseAttribute : IITCAttribute
    {
    }
}
