// Written from the callers in this part (the original file is missing).
using System.ComponentModel;

namespace Ox.Framework.Sys.Config.Helper
{
    /// <summary>The converters the configuration properties share.</summary>
    public static class StdValidatorsAndConvertersUtils
    {
        private static readonly TypeConverter typeOfConverter = new PRISATROTypeNameConverter();

        /// <summary>Converts a type name of the configuration to its type.</summary>
        public static TypeConverter TypeOfConverter
        {
            get { return typeOfConverter; }
        }
    }
}
