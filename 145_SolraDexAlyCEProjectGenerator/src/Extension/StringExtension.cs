/*
 * Helpers for generated project text: premake paths, tab-indented XML, backing field names,
 * quoting and dotted names. The XML methods parse the input with XElement, so malformed XML
 * throws, and they write into a StringBuilder that is read only after the writer closes.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Linq;
using SolraDex.AlyCE.ProjectGenerator.IO;

namespace SolraDex.AlyCE.ProjectGenerator.Extension
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    internal static class StringExtension
    {
        public static string ToPremakePath(this string path)
        {
            return path.Replace(FileUtils.DirectorySeparatorChar, '/');
        }

        public static string ToFormattedXml(this string input)
        {
            var sb = new StringBuilder();
            var sw = new StringWriter(sb);
            XElement doc = XElement.Parse(input);
            XmlTextWriter xw = null;
            try
            {
                xw = new XmlTextWriter(sw) { Formatting = Formatting.Indented, IndentChar = '\t', Indentation = 1 };
                doc.WriteTo(xw);
            }
            finally
            {
                // Closing flushes buffered output into sb; reading sb before this could miss text.
                if (xw != null)
                    xw.Close();
            }

            return sb.ToString();
        }

        public static string ToFormattedInnerXml(this string input)
        {
            var sb = new StringBuilder();
            var sw = new StringWriter(sb);
            XElement doc = XElement.Parse(input);
            XmlTextWriter xw = null;
            try
            {
                xw = new XmlTextWriter(sw) { Formatting = Formatting.Indented, IndentChar = '\t', Indentation = 1 };
                // Only child elements are written, so the root's own tags, attributes and any text
                // directly under it are dropped.
                foreach (var xe in doc.Elements())
                    xe.WriteTo(xw);
            }
            finally
            {
                if (xw != null)
                    xw.Close();
            }

            return sb.ToString();
        }

        internal static string ToBackingFieldName(this string propName)
        {
            // Name becomes _name; an empty string throws from Substring.
            return string.Format("_{0}{1}", propName.Substring(0, 1).ToLowerInvariant(), propName.Substring(1));
        }

        internal static string Replace(this string source, string searchValue, string replaceValue, StringComparison comparisonType)
        {
            int pos = 0;
            // Search resumes after each inserted replacement, so replacement text is never
            // rescanned: replacing "a" with "aa" in "ab" gives "aab".
            while ((pos = source.IndexOf(searchValue, pos, comparisonType)) != -1)
            {
                source = source.Substring(0, pos) + replaceValue + source.Substring(pos + searchValue.Length);
                pos += replaceValue.Length;
            }

            return source;
        }

        internal static string Quote(this string source)
        {
            // Null and empty strings come back unchanged rather than as a pair of quotes.
            if (string.IsNullOrEmpty(source)) return source;
            return string.Format("\"{0}\"", source);
        }

        /// <summary>
        /// Joins with one dot at the seam: "A." and ".B" give "A.B".
        /// </summary>
        internal static string CSharpConcat(this string first, string second)
        {
            // maybe first can end with constant '.', and second can start with constant '.'
            return string.Format("{0}.{1}", first.TrimEnd('.'), second.TrimStart('.'));
        }
    }
}
