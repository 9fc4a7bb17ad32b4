// Written from the callers in this part (the original file is missing).
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.PRISATROFactoryServices.Utils
{
    public static class FactoryServicesUtils
    {
        /// <summary>The key of a service name: trimmed and upper-cased.</summary>
        public static string GetKey(string name)
        {
            if (STRUtils.IsNullOrWhiteSpace(name))
                throw new PRISATROArgNullException("name");
            return STRUtils.TrimUpperCase(name);
        }
    }
}
