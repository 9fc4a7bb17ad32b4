using System;
using System.Collections.Generic;
using System.Security;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    /// These are the XML documentation tag names used as fragment names.
    /// </summary>
    internal class DocumentationConstants
    {
        public const string Summary = "summary";
        public const string Returns = "returns";
        public const string InheritDoc = "inheritdoc";
    }

    /// <summary>
    ///     Documentation info.
    /// </summary>
    public class DocumentationInfo : IDocumentation
    {
        private readonly HashSet<IDocumentationFragment> _fragments;

        /// <summary>
        ///     Constructor.
        /// </summary>
        public DocumentationInfo()
        {
            // A hash set, so fragments are not kept in insertion order, and an equal fragment is
            // added only once.
            _fragments = new HashSet<IDocumentationFragment>();
        }

        /// <summary>
        ///     Collection of <see cref="IDocumentationFragment" />s.
        /// </summary>
        public IEnumerable<IDocumentationFragment> Fragments
        {
            get { return _fragments; }
        }

        /// <summary>
        ///     Adds documentation fragment.
        /// </summary>
        /// <typeparam name="TFragment">Type of fragment to add.</typeparam>
        /// <param name="value">Documentation value</param>
        /// <param name="escape">True to escape characters that are not valid in xml. </param>
        public void AddFragment<TFragment>(string value, bool escape = true)
            where TFragment : IDocumentationFragment, new()
        {
            // By default the value is XML-escaped, so a string like "a<b" is stored as "a&lt;b".
            // Pass escape false only for text that is already valid XML.
            _fragments.Add(new TFragment {Value = escape ? SecurityElement.Escape(value) : value});
        }

        /// <summary>
        ///     Adds documentation fragment.
        /// </summary>
        /// <typeparam name="TFragment">Type of fragment to add.</typeparam>
        /// <param name="value">Documentation value</param>
        public void AddFragment<TFragment>(TFragment value)
            where TFragment : IDocumentationFragment, new()
        {
            // This overload stores the fragment exactly as given, without escaping.
            _fragments.Add(value);
        }
    }

    /// <summary>
    /// Uses reference equality, so two summaries with the same text are both kept in the set.
    /// </summary>
    public class SummaryFragment : IDocumentationFragment
    {
        public string Name
        {
            get { return DocumentationConstants.Summary; }
        }

        public string Value { get; set; }
    }

    public class ReturnsFragment : IDocumentationFragment
    {
        public string Name
        {
            get { return DocumentationConstants.Returns; }
        }

        public string Value { get; set; }
    }
}
