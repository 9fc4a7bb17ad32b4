/*
 * Parses and writes the Global block of a Visual Studio solution file, along with the
 * GlobalSection and ProjectSection blocks inside it and inside Project blocks. Each block type
 * checks a predicted line with CanParse before its constructor or Parse consumes the lines.
 * SectionBase.Parse does the shared work: it reads a header of the form Type(Name) = SectionType,
 * then key/value lines up to the matching End token. Any mismatch throws FormatException through
 * CAssert. ToSolutionString rebuilds the text from the parsed values, so spacing in the output is
 * normalized rather than copied.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text;
using SolraDex.AlyCE.ProjectGenerator.Model.Solution.Parser;

namespace SolraDex.AlyCE.ProjectGenerator.Model.Solution.Sections
{
    /// <summary>
    /// Represents a Global Section which would contain child sections.
    /// </summary>
    public class Global : ISolutionElement
    {
        /// <summary>
        /// Gets the child sections.
        /// </summary>
        public IEnumerable<GlobalSection> GlobalSections { get; private set; }

        /// <summary>
        /// Compares only after trimming leading whitespace, and any line that begins with the text
        /// Global passes, including a GlobalSection line.
        /// </summary>
        internal static bool CanParse(string predictLine)
        {
            predictLine = predictLine.TrimStart();
            return predictLine.StartsWith(startToken);
        }

        /// <summary>
        /// Both tokens come from the type name, giving Global and EndGlobal.
        /// </summary>
        private static readonly string startToken = typeof(Global).Name;
        private static readonly string endToken = "End" + typeof(Global).Name;

        public Global(ParseContext context)
        {
            // The block must open with the word Global, or FormatException is thrown.
            CAssert.AssertEqual<string>(startToken, context.ReadWord());
            context.Trim();

            var globalSections = new List<GlobalSection>();

            // Each section's Parse consumes its lines through its own EndGlobalSection. At this
            // check the next line is therefore either another GlobalSection or EndGlobal, and
            // anything else is a format error.
            while (!context.PredictLine().Trim().StartsWith(endToken))
            {
                if (GlobalSection.CanParse(context.PredictLine()))
                {
                    globalSections.Add(GlobalSection.Parse(context));
                }
                else
                {
                    throw new System.FormatException();
                }
            }

            GlobalSections = globalSections.AsEnumerable();
            CAssert.AssertEqual<string>(endToken, context.ReadWord());
        }

        public string ToSolutionString(string indent = "")
        {
            var sb = new StringBuilder();
            // Sections are emitted with a tab indent. The outer indent is prepended only to the
            // first line of each section, because a section string spans several lines.
            sb.AppendLine(indent + StartToken);
            foreach (var section in this.GlobalSections)
                sb.Append(indent + section.ToSolutionString("\t"));
            sb.AppendLine(indent + this.EndToken);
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

    public abstract class SectionBase : ISolutionElement
    {
        public abstract string ToSolutionString(string indent="");
        /// <summary>
        /// Gets the section start-token.
        /// </summary>
        public string StartToken
        {
            get
            {
                // Derived from the runtime type, so GlobalSection gives GlobalSection and
                // EndGlobalSection, and ProjectSection gives ProjectSection and EndProjectSection.
                return this.GetType().Name;
            }
        }

        /// <summary>
        /// Gets the section end-token.
        /// </summary>
        public string EndToken
        {
            get
            {
                return "End" + this.StartToken;
            }
        }

        /// <summary>
        /// Gets the section's name.
        /// </summary>
        public string Name { get; protected set; }

        /// <summary>
        /// Gets the section type.
        /// </summary>
        public string SectionType { get; protected set; }

        /// <summary>
        /// Gets the section value.
        /// </summary>
        public Dictionary<string, string> SectionValues { get; private set; }

        /// <summary>
        /// Fills the given instance in place and returns it, so the casts in the subclass Parse
        /// methods always succeed. It expects the header in the order StartToken, '(', name, ')',
        /// '=', section type, as in GlobalSection(SolutionProperties) = preSolution.
        /// </summary>
        internal static SectionBase Parse(SectionBase sectionBase, ParseContext parseContext)
        {
            CAssert.AssertEqual<string>(sectionBase.StartToken, parseContext.ReadWord());
            CAssert.AssertEqual<char>('(', parseContext.ReadChar());
            sectionBase.Name = parseContext.ReadWord();
            CAssert.AssertEqual<char>(')', parseContext.ReadChar());
            CAssert.AssertEqual<char>('=', parseContext.ReadChar());
            sectionBase.SectionType = parseContext.ReadWord();
            sectionBase.SectionValues = new Dictionary<string, string>();
            // A duplicate key makes Dictionary.Add throw ArgumentException. Reaching the end token
            // at once leaves an empty dictionary.
            while (!parseContext.PredictLine().Trim().StartsWith(sectionBase.EndToken))
            {
                var sectionPair = KeyValuePairHelper.GetKeyValuePair(parseContext.ReadLine());
                sectionBase.SectionValues.Add(sectionPair.Key, sectionPair.Value);
            }
            CAssert.AssertEqual<string>(sectionBase.EndToken, parseContext.ReadWord());

            return sectionBase;
        }
    }

    internal static class KeyValuePairHelper
    {
        /// <summary>
        /// Splits on every '=', so exactly one is allowed. For example, 'Debug|Any CPU = Debug|Any
        /// CPU' gives the key and the value 'Debug|Any CPU', while a value that itself contains '='
        /// throws FormatException. Both halves are trimmed.
        /// </summary>
        internal static KeyValuePair<string, string> GetKeyValuePair(string line)
        {
            var splitPair = line.Split('=');
            if (splitPair.Length != 2)
            {
                throw new System.FormatException();
            }
            return new KeyValuePair<string, string>(splitPair[0].Trim(), splitPair[1].Trim());
        }
    }

    public class GlobalSection : SectionBase
    {
        private GlobalSection()
        {
        }

        public static bool CanParse(string predictLine)
        {
            predictLine = predictLine.TrimStart();
            return predictLine.StartsWith(typeof(GlobalSection).Name);
        }

        public static GlobalSection Parse(ParseContext parseContext)
        {
            var gs = new GlobalSection();
            return Parse(gs, parseContext) as GlobalSection;
        }

        public override string ToSolutionString(string indent = "")
        {
            var sb = new StringBuilder();
            // Values are written in dictionary order as tab-indented 'key = value' lines, with
            // single spaces around '=' whatever spacing the input had.
            sb.AppendLine(indent + StartToken + "(" + Name + ") = " + SectionType);
            foreach (var value in this.SectionValues)
                sb.AppendLine(indent + string.Format("\t{0} = {1}", value.Key, value.Value));
            sb.AppendLine(indent + EndToken);
            return sb.ToString();
        }
    }

    /// <summary>
    /// Same layout as GlobalSection, but found inside Project blocks and closed by
    /// EndProjectSection.
    /// </summary>
    public class ProjectSection : SectionBase
    {
        private ProjectSection()
        {
        }

        internal static bool CanParse(string predictLine)
        {
            predictLine = predictLine.TrimStart();
            return predictLine.StartsWith(typeof(ProjectSection).Name);
        }

        public static ProjectSection Parse(ParseContext parseContext)
        {
            var ps = new ProjectSection();
            return Parse(ps, parseContext) as ProjectSection;
        }
        public override string ToSolutionString(string indent = "")
        {
            var sb = new StringBuilder();
            sb.AppendLine(indent + StartToken + "(" + Name + ") = " + SectionType);
            foreach (var value in this.SectionValues)
                sb.AppendLine(indent + string.Format("\t{0} = {1}", value.Key, value.Value));
            sb.AppendLine(indent + EndToken);
            return sb.ToString();
        }
    }
}
