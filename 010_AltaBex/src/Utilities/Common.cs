using System;

namespace AltaBex.Utilities
{
    internal static class Common
    {
        /// <summary>
        /// The VBRPath environment variable with a closing backslash, so that names such as
        /// "Dispatcher\config.ini" can be appended; empty when the variable is not set.
        /// </summary>
        public static string GetNormalizeVBRPath()
        {
            var path = Environment.GetEnvironmentVariable("VBRPath") ?? string.Empty;
            if (path.Length > 0 && !path.EndsWith("\\") && !path.EndsWith("/"))
                path += "\\";
            return path;
        }
    }
}
