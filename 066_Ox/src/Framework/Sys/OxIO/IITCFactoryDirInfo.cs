/*
 * Builds directory descriptions from an environment variable and reports whether they persist.
 */
using Ox.Framework.Sys.PRISATROReflection; 

namespace Ox.Framework.Sys.OxIO
{
    public interface IITCFactoryDirInfo
    {
        IITCDirInfo NewDirInfo(IITCVarEnvironnement in_VarEnvironnement);
        bool IsPersistant { get; }
    }
}
