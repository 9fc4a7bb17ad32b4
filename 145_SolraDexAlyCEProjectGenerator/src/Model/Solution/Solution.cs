/*
 * Loads a Visual Studio solution file into a header, a list of Project blocks and an optional
 * Global block, and writes them back out. The Solution constructor drives parsing through one
 * ParseContext in a fixed order: header, then consecutive Project entries, then Global. Each part
 * consumes its own lines, so the reading position carries from one part to the next. CAssert turns
 * any token mismatch into FormatException. Writing emits the header manifest verbatim and
 * regenerates the projects and the Global block from the parsed values.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using SolraDex.AlyCE.ProjectGenerator;
using SolraDex.AlyCE.ProjectGenerator.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model.Solution.Parser;
using SolraDex.AlyCE.ProjectGenerator.Model.Solution.Sections;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Model.Solution
{
    public static class CAssert
    {
        #region Parsing Methods

        /// <summary>
        /// Calls expected.Equals, so expected must not be null. A mismatch throws FormatException
        /// with no message.
        /// </summary>
        public static void AssertEqual<T>(T expected, T actual)
        {
            if (!(expected.Equals(actual)))
                throw new FormatException();
        }

        #endregion
    }

    /// <summary>
    /// Represents a Project which would contain child sections.
    /// </summary>
    public class Project : ISolutionElement
    {
        internal static readonly string startToken = typeof(Project).Name;
        private static readonly string endToken = "End" + typeof(Project).Name;
        /// <summary>
        /// Matches a whole line such as Project("{type guid}") = "App", "App\App.csproj", "{project
        /// guid}" and captures the four quoted values.
        /// </summary>
        private static readonly Regex PrjRegex = new Regex(@"^Project\(""(?<ProjectType>.*)""\)\s*=\s*""(?<Name>.*)""\s*,\s*""(?<Path>.*)""\s*,\s*""(?<ProjectGuid>.*)""$", RegexOptions.Compiled);

        public Project(ParseContext context)
        {
            var predictLine = context.ReadLine();
            var match = PrjRegex.Match(predictLine);
            // A line that doesn't match raises no exception, and Name, RelativePath and both Guids
            // keep their defaults. A matching line with a malformed Guid makes new Guid throw
            // FormatException.
            if (match.Success)
            {
                this.ProjectId = new Guid(match.Groups["ProjectGuid"].Value);
                this.Name = match.Groups["Name"].Value;
                this.RelativePath = match.Groups["Path"].Value;
                this.ProjectType = new Guid(match.Groups["ProjectType"].Value);
            }

            var sectionList = new List<ProjectSection>();

            // Project sections are parsed until a trimmed line starts with EndProject. Any other
            // line in between throws FormatException.
            while (!context.PredictLine().Trim().StartsWith(endToken))
            {
                if (ProjectSection.CanParse(context.PredictLine()))
                {
                    sectionList.Add(ProjectSection.Parse(context));
                }
                else
                {
                    throw new System.FormatException();
                }
            }
            this.ProjectSections = sectionList.AsEnumerable();
            CAssert.AssertEqual<string>(endToken, context.ReadWord());
        }

        /// <summary>
        /// Gets the name of the project.
        /// </summary>
        public string Name { get; private set; }

        public string RelativePath { get; private set; }

        public Guid ProjectId { get; private set; }

        /// <summary>
        /// Gets the project type Id. 
        /// </summary>
        public Guid ProjectType { get; private set; }

        public IEnumerable<ProjectSection> ProjectSections { get; private set; }

        public static bool CanParse(string predictLine)
        {
            predictLine = predictLine.TrimStart();
            return predictLine.StartsWith(startToken);
        }

        public string ToSolutionString(string indent = "")
        {
            var sb = new StringBuilder();
            // Guids are written with ToString("B") and upper-cased, which gives the braced form
            // that PrjRegex reads back.
            sb.AppendLine(indent + string.Format(this.StartToken + "(\"{0}\") = \"{1}\", \"{2}\", \"{3}\"", this.ProjectType.ToString("B").ToUpperInvariant(), this.Name, this.RelativePath, this.ProjectId.ToString("B").ToUpperInvariant()));
            foreach (var section in this.ProjectSections)
                sb.Append(indent + section.ToSolutionString("\t"));
            sb.AppendLine(indent + EndToken);
            return sb.ToString();
        }

        public string StartToken
        {
            get { return startToken; }
        }

        public string EndToken
        {
            get { return endToken; }
        }
    }

    public class Solution
    {
        #region ctor

        private readonly SolutionProjects _projects;

        private Solution()
        {
            _projects = new SolutionProjects();
        }

        public Solution(string fileName)
            : this()
        {
            Check.ThrowIf<ArgumentNullException>(string.IsNullOrEmpty(fileName), "fileName");

            this.FileName = fileName;
            ParseContext context = null;
            using (var sr = new StreamReader(fileName, true))
            {
                // Any reader encoding other than UTF8 marks the solution invalid and skips parsing
                // entirely, leaving Header and Global unset and Projects empty.
                if (!Equals(sr.CurrentEncoding, Encoding.UTF8))
                {
                    this.HasInvalidEncoding = true;
                }
                else
                {
                    context = new ParseContext(sr);
                }
            }
            if (!this.HasInvalidEncoding)
            {
                Debug.Assert(context != null);
                // SolutionHeader.CanParse accepts any line that doesn't start with Project. The
                // header is therefore read unless the file opens with a Project line, and Header
                // stays null in that case.
                if (!context.IsEnd && SolutionHeader.CanParse(context.PredictLine()))
                {

                    this.Header = new SolutionHeader(context);
                    // Only format versions 11 and 12 are accepted; for example, Format Version
                    // 12.00 gives 12. A header without the format line is marked empty and passes
                    // this check.
                    if (this.Header.Version != 11 && this.Header.Version != 12 && !this.Header.IsEmpty)
                        throw new FormatException(String.Format(CultureInfo.CurrentCulture,
                                                                "Unable to load solution {0}\nUnsupported format",
                                                                fileName));
                }
                // Discards any lines left before the first Project or Global line.
                while (!context.IsEnd && !Project.CanParse(context.PredictLine()) &&
                       !SolraDex.AlyCE.ProjectGenerator.Model.Solution.Sections.Global.CanParse(context.PredictLine()))
                {
                    context.ReadLine();
                }
                // Project blocks must follow one another, because reading projects stops at the
                // first line that isn't a Project line.
                while (!context.IsEnd && Project.CanParse(context.PredictLine()))
                {
                    this.Projects.Add(new Project(context));
                }

                // Global is optional, and without it the property stays null.
                if (!context.IsEnd && SolraDex.AlyCE.ProjectGenerator.Model.Solution.Sections.Global.CanParse(context.PredictLine()))
                {
                    this.Global = new SolraDex.AlyCE.ProjectGenerator.Model.Solution.Sections.Global(context);
                }
            }
        }

        #endregion

        /// <summary>
        /// Gets a value indicating if there are no projects
        /// </summary>
        public bool IsEmpty
        {
            get
            {
                // Reflects only whether the header lacked the format-version line, not how many
                // projects were read.
                return this.Header.IsEmpty;
            }
        }

        /// <summary>
        /// Gets a value indicating if the solution has an invalid encoding (it is not UTF8)
        /// </summary>
        public bool HasInvalidEncoding { get; private set; }

        /// <summary>
        /// Gets the filename for the solution.
        /// </summary>
        public string FileName { get; private set; }

        /// <summary>
        /// Gets the global section.
        /// </summary>
        public SolraDex.AlyCE.ProjectGenerator.Model.Solution.Sections.Global Global { get; private set; }

        /// <summary>
        /// Gets the solution name.
        /// </summary>
        public string Name
        {
            get
            {
                // For example, App.sln gives App.
                return Path.GetFileNameWithoutExtension(FileName);
            }
        }

        /// <summary>
        /// Gets the project files.
        /// </summary>
        public SolutionProjects Projects
        {
            get
            {
                return _projects;
            }
        }

        /// <summary>
        /// Gets the solution manifest
        /// </summary>
        public SolutionHeader Header { get; private set; }

        /// <summary>
        /// Writes a file to the filesystem
        /// </summary>
        /// <param name="filename"></param>
        public void Write(string filename)
        {
            Write(filename, Encoding.UTF8);
        }

        /// <summary>
        /// Writes a file to the filesystem
        /// </summary>
        /// <param name="filename"></param>
        public void Write(string fileName, Encoding encoding)
        {
            Check.ThrowIf<ArgumentNullException>(string.IsNullOrEmpty(fileName), "fileName");

            FileStream fs = null;
            try
            {
                FileUtils.RemoveReadonly(fileName);
                // FileMode.Create creates the file or truncates an existing one.
                fs = new FileStream(fileName, FileMode.Create, FileAccess.Write);
                using (var sr = new StreamWriter(fs, encoding))
                {
                    Write(sr);
                }
            }
            finally
            {
                // Disposing the StreamWriter already disposes the stream. This call covers the
                // case where the writer was never created.
                if (fs != null)
                {
                    fs.Dispose();
                }
            }
        }

        /// <summary>
        /// Writes the manifest, the projects and the Global block in the order they were read. It
        /// then flushes and closes the writer it was given, so the caller can't use that writer
        /// afterwards. Header and Global must both be set.
        /// </summary>
        public void Write(TextWriter writer)
        {
            writer.Write(this.Header.Manifest);
            writer.Write(this.Projects.ToSolutionString(""));
            writer.Write(this.Global.ToSolutionString(""));
            writer.Flush();
            writer.Close();
        }

        public override string ToString()
        {
            // For example, 'App, Projects = 3'.
            return string.Format("{0}, Projects = {1}", Name, _projects.Count);
        }
    }

    public class SolutionHeader
    {
        /// <summary>
        /// Collects every line up to the first Project or Global line as the manifest, which is
        /// written back verbatim.
        /// </summary>
        public SolutionHeader(ParseContext context)
        {
            // Stops at an untrimmed Project line or a Global line, so blank lines and the format
            // line before the first project are all kept.
            var sb = new StringBuilder();
            while (!context.IsEnd && !context.PredictLine().StartsWith(Project.startToken) &&
                   !SolraDex.AlyCE.ProjectGenerator.Model.Solution.Sections.Global.CanParse(context.PredictLine()))
            {
                sb.AppendLine(context.ReadLine());
            }
            this.Manifest = sb.ToString();
            if (this.Manifest.Trim().StartsWith("Microsoft Visual Studio Solution File, Format Version ", StringComparison.Ordinal))
            {
                // Splits the manifest on each newline character, and Single requires exactly one
                // line that starts with the solution-file text. The text after 'Format Version '
                // is parsed with Version.TryParse and only its major part is kept, so 12.00 gives
                // 12. Text that won't parse throws ArgumentException.
                var versiontext = this.Manifest.Split(Environment.NewLine.ToCharArray()).Single(line => line.StartsWith("Microsoft Visual Studio Solution File")).Substring("Microsoft Visual Studio Solution File, Format Version ".Length);
                System.Version solutionVersion;
                if (!System.Version.TryParse(versiontext, out solutionVersion))
                    throw new System.ArgumentException("SolutionParseVersionMismatchError");
                this.Version = solutionVersion.Major;
            }
            else
            {
                // Without the format line, Version stays 0 and the header counts as empty.
                this.IsEmpty = true;
            }
        }

        public string Manifest { get; private set; }
        public int Version { get; private set; }
        public bool IsEmpty { get; private set; }

        /// <summary>
        /// True for any line that doesn't start with Project after leading whitespace is trimmed,
        /// including blank lines.
        /// </summary>
        internal static bool CanParse(string predictLine)
        {
            predictLine = predictLine.TrimStart();
            return !predictLine.StartsWith(Project.startToken);
        }
    }
}
