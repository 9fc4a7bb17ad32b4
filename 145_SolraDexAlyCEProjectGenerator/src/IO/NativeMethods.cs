using System;
using System.IO;

namespace SolraDex.AlyCE.ProjectGenerator.IO
{
    /// <summary>
    /// Path helpers that the shell library gives on Windows, written for every platform.
    /// </summary>
    internal static class NativeMethods
    {
        /// <summary>
        /// The path of endLocation relative to startLocation. A start that is an existing file (or
        /// has an extension and is no folder) counts from its folder.
        /// </summary>
        public static string GetRelativePath(string startLocation, string endLocation)
        {
            if (startLocation == null) throw new ArgumentNullException("startLocation");
            if (endLocation == null) throw new ArgumentNullException("endLocation");
            var start = Path.GetFullPath(startLocation);
            if (File.Exists(start) || (!Directory.Exists(start) && Path.HasExtension(start)))
                start = Path.GetDirectoryName(start);
            start = start.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar;
            var end = Path.GetFullPath(endLocation);
            var relative = Uri.UnescapeDataString(new Uri(start).MakeRelativeUri(new Uri(end)).ToString());
            if (relative.Length == 0)
                return ".";
            return relative.Replace('/', Path.DirectorySeparatorChar);
        }
    }
}
