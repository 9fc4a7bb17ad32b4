namespace PellaLor.utilities
{
    using System;

    internal static class Common
    {
        /// <summary>
        /// The VBRPath environment variable with a closing backslash, so that names such as
        /// "Dispatcher\\rdpservers.ini" can be appended; empty when the variable is not set.
        /// </summary>
        public static String GetNormalizeVbrPath()
        {
            String path = Environment.GetEnvironmentVariable("VBRPath") ?? String.Empty;
            if (path.Length > 0 && !path.EndsWith("\\") && !path.EndsWith("/"))
                path += "\\";
            return path;
        }
    }
}
