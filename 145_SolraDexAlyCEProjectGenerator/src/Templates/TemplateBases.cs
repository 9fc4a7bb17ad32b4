using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text;

namespace SolraDex.AlyCE.ProjectGenerator.Templates
{
    /// <summary>
    /// Base of the preprocessed text templates: the text being generated, its indentation and the
    /// culture-invariant formatting of the written values.
    /// </summary>
    public abstract class TextTemplateBase
    {
        private StringBuilder _generationEnvironment;
        private readonly List<int> _indentLengths = new List<int>();
        private string _currentIndent = string.Empty;
        private bool _endsWithNewline;
        private readonly ToStringInstanceHelper _toStringHelper = new ToStringInstanceHelper();

        protected StringBuilder GenerationEnvironment
        {
            get { return _generationEnvironment ?? (_generationEnvironment = new StringBuilder()); }
            set { _generationEnvironment = value; }
        }

        public string CurrentIndent
        {
            get { return _currentIndent; }
        }

        public ToStringInstanceHelper ToStringHelper
        {
            get { return _toStringHelper; }
        }

        /// <summary>
        /// Writes the text, indenting every line that starts within it.
        /// </summary>
        public void Write(string textToAppend)
        {
            if (string.IsNullOrEmpty(textToAppend))
                return;
            if (GenerationEnvironment.Length == 0 || _endsWithNewline)
            {
                GenerationEnvironment.Append(_currentIndent);
                _endsWithNewline = false;
            }
            if (textToAppend.EndsWith(Environment.NewLine, StringComparison.CurrentCulture))
                _endsWithNewline = true;
            if (_currentIndent.Length == 0)
            {
                GenerationEnvironment.Append(textToAppend);
                return;
            }
            textToAppend = textToAppend.Replace(Environment.NewLine, Environment.NewLine + _currentIndent);
            if (_endsWithNewline)
                GenerationEnvironment.Append(textToAppend, 0, textToAppend.Length - _currentIndent.Length);
            else
                GenerationEnvironment.Append(textToAppend);
        }

        public void WriteLine(string textToAppend)
        {
            Write(textToAppend);
            GenerationEnvironment.AppendLine();
            _endsWithNewline = true;
        }

        public void Write(string format, params object[] args)
        {
            Write(string.Format(CultureInfo.CurrentCulture, format, args));
        }

        public void WriteLine(string format, params object[] args)
        {
            WriteLine(string.Format(CultureInfo.CurrentCulture, format, args));
        }

        public void PushIndent(string indent)
        {
            if (indent == null)
                throw new ArgumentNullException("indent");
            _currentIndent = _currentIndent + indent;
            _indentLengths.Add(indent.Length);
        }

        public string PopIndent()
        {
            var returnValue = string.Empty;
            if (_indentLengths.Count > 0)
            {
                var indentLength = _indentLengths[_indentLengths.Count - 1];
                _indentLengths.RemoveAt(_indentLengths.Count - 1);
                if (indentLength > 0)
                {
                    returnValue = _currentIndent.Substring(_currentIndent.Length - indentLength);
                    _currentIndent = _currentIndent.Remove(_currentIndent.Length - indentLength);
                }
            }
            return returnValue;
        }

        public void ClearIndent()
        {
            _indentLengths.Clear();
            _currentIndent = string.Empty;
        }

        /// <summary>
        /// Formats values with the invariant culture where they can be.
        /// </summary>
        public class ToStringInstanceHelper
        {
            private IFormatProvider _formatProvider = CultureInfo.InvariantCulture;

            public IFormatProvider FormatProvider
            {
                get { return _formatProvider; }
                set { if (value != null) _formatProvider = value; }
            }

            public string ToStringWithCulture(object objectToConvert)
            {
                if (objectToConvert == null)
                    throw new ArgumentNullException("objectToConvert");
                var formattable = objectToConvert as IFormattable;
                return formattable != null ? formattable.ToString(null, _formatProvider) : objectToConvert.ToString();
            }
        }
    }

    public class CompilationUnitTemplateBase : TextTemplateBase { }

    public class AppConfigTemplateBase : TextTemplateBase { }

    public class EntityFrameworkViewsTemplateBase : TextTemplateBase { }

    public class SolutionTemplateBase : TextTemplateBase { }
}
