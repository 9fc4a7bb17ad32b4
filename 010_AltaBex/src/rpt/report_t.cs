/*
 * Renders an HTML configuration summary page from a Settings object by writing fixed markup and
 * settings values into a StringBuilder. Report.TransformText uses EnableLoadBalacing to choose the
 * MASTER or SLAVE wording and the link target, and uses whether RdpServerIp contains "localhost"
 * to choose the local RDP line, then returns the accumulated text. ReportBase supplies that
 * buffer, indentation-aware Write and WriteLine, an error list, and ToStringHelper, which formats
 * values with the invariant culture by default.
 */
using System.Text;

namespace AltaBex.rpt
{
    using System;
    using System.Text;
    using System.Collections.Generic;
    
    /// <summary>
    /// Class to produce the template output
    /// </summary>
    
    #line 1 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.TextTemplating", "14.0.0.0")]
    public class Report : ReportBase
    {
#line hidden
        /// <summary>
        /// Settings read by TransformText and set only by the constructor; a null value makes the
        /// first field access throw.
        /// </summary>
        protected Settings _config;

        /// <summary>
        /// Appends to GenerationEnvironment and returns its whole content, so calling this twice on
        /// one instance returns the page twice.
        /// </summary>
        public virtual string TransformText()
        {
            // Writes the fixed head, the styles, the title and the table up to its first value
            // cell.
            this.Write("<!DOCTYPE html PUBLIC \"-//W3C//DTD XHTML 1.0 Transitional//EN\" \"http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd\">\r\n<html xmlns=\"http://www.w3.org/1999/xhtml\">\r\n\r\n<head>\r\n<meta content=\"text/html; charset=utf-8\" http-equiv=\"Content-Type\" />\r\n<title>REPORT MASTER</title>\r\n<style type=\"text/css\">\r\n.auto-style1 {\r\n\tfont-family: Tahoma;\r\n\tfont-size: x-large;\r\n\tfont-weight: bold;\r\n\tposition: absolute;\r\n\tcolor: black;\r\n}\r\n.auto-style3 {\r\n\tfont-family: Tahoma;\r\n\tfont-size: small;\r\n\theight: 25px;\r\n}\r\n</style>\r\n</head>\r\n\r\n<body>\r\n<div id=\"titolo\" class=\"auto-style1\" style=\"left: 15px; top: 10px; z-index: 9999;\">\r\n\tRiepilogo configurazione:\r\n</div>\r\n\r\n<table style=\"border: thin #808080 solid; position: absolute; left: 10px; top: 58px; width: 500px;\">\r\n<tr>\r\n<td style=\"width: 212px; background-color: #CCCCCC;\" class=\"auto-style3\">\r\nTIPOLOGIA:\r\n</td>\r\n<td style=\"width: 250px; height: 23px;\" class=\"auto-style3\">\r\n");
            
            #line 47 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
 // Load balancing on labels the installation MASTER, and off labels it SLAVE.
 if (_config.EnableLoadBalacing) 
{ 
            
            #line default
            #line hidden
            this.Write("MASTER");
            
            #line 49 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
 } 
else 
{ 
            
            #line default
            #line hidden
            this.Write("SLAVE");
            
            #line 51 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
 } 
            
            #line default
            #line hidden
            this.Write("</td>\r\n</tr>\r\n<tr>\r\n<td style=\"width: 212px; background-color: #CCCCCC;\" class=\"auto-style3\">\r\n");
            
            #line 56 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
 // The same flag picks the label of the URL row.
 if (_config.EnableLoadBalacing) 
{ 
            
            #line default
            #line hidden
            this.Write("URI SERVER PORTALE:");
            
            #line 58 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
 } 
else 
{ 
            
            #line default
            #line hidden
            this.Write("URI MASTER HTTP:");
            
            #line 60 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
 } 
            
            #line default
            #line hidden
            this.Write("</td>\r\n<td style=\"width: 250px; height: 23px;\" class=\"auto-style3\">\r\n<a href=");
            
            #line 62 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
 // With load balancing the link points to UriHttpMasterTp as given; without it, www/index.html is
 // appended, so a value ending in "/" gets that page directly under it.
 if (_config.EnableLoadBalacing) 
{ 
            
            #line default
            #line hidden
            // Plain concatenation, so a null UriHttpMasterTp becomes an empty href here, while the
            // visible link text written below would throw.
            this.Write("\"" + _config.UriHttpMasterTp + "\"");
            
            #line 64 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
 } 
else 
{ 
            
            #line default
            #line hidden
            this.Write("\"" + _config.UriHttpMasterTp + "www/index.html\"");
            
            #line 66 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
 } 
            
            #line default
            #line hidden
            this.Write("target=\"_blank\">");
            
            #line 67 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
// ToStringWithCulture throws ArgumentNullException on null, so every value written this way must
// be set in Settings.
this.Write(this.ToStringHelper.ToStringWithCulture(_config.UriHttpMasterTp));
            
            #line default
            #line hidden
            this.Write("</a></td>\r\n</tr>\r\n<tr>\r\n<td style=\"width: 212px; background-color: #CCCCCC;\" class=\"auto-style3\">\r\nDB PORTALE:\r\n</td>\r\n<td style=\"width: 250px; height: 23px;\" class=\"auto-style3\">\r\n");
            
            #line 72 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
this.Write(this.ToStringHelper.ToStringWithCulture(_config.TpdbServerIp));
            
            #line default
            #line hidden
            this.Write(":");
            
            #line 72 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
// If the port's type has a ToString(IFormatProvider) overload, as numeric types do, it is
// formatted with the invariant culture; for example, 5432 stays "5432".
this.Write(this.ToStringHelper.ToStringWithCulture(_config.TpdbServerPort));
            
            #line default
            #line hidden
            this.Write("</td>\r\n</tr>\r\n<tr>\r\n<td style=\"width: 212px; background-color: #CCCCCC;\" class=\"auto-style3\">\r\nCREDENZIALI DB PORTALE:\r\n</td>\r\n<td style=\"width: 250px; height: 23px;\" class=\"auto-style3\">\r\n");
            
            #line 77 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
this.Write(this.ToStringHelper.ToStringWithCulture(_config.TpdbServerUser));
            
            #line default
            #line hidden
            this.Write("@");
            
            #line 77 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
this.Write(this.ToStringHelper.ToStringWithCulture(_config.TpdbServerPwd));
            
            #line default
            #line hidden
            this.Write("</td>\r\n</tr>\r\n<tr>\r\n<td style=\"width: 212px; background-color: #CCCCCC;\" class=\"auto-style3\">\r\nDISPATCHER INGRESSO CONNESSIONE:\r\n</td>\r\n<td style=\"width: 250px; height: 23px;\" class=\"auto-style3\">\r\n");
            
            #line 82 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
this.Write(this.ToStringHelper.ToStringWithCulture(_config.ServerIp));
            
            #line default
            #line hidden
            this.Write(":");
            
            #line 82 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
this.Write(this.ToStringHelper.ToStringWithCulture(_config.ServerPort));
            
            #line default
            #line hidden
            this.Write("</td>\r\n</tr>\r\n<tr>\r\n<td style=\"width: 212px; background-color: #CCCCCC;\" class=\"auto-style3\">\r\nDISPATCHER HTTP SERVER:</td>\r\n<td style=\"width: 250px; height: 23px;\" class=\"auto-style3\">\r\n");
            
            #line 87 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
this.Write(this.ToStringHelper.ToStringWithCulture(_config.WebServerIp));
            
            #line default
            #line hidden
            this.Write(":");
            
            #line 87 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
this.Write(this.ToStringHelper.ToStringWithCulture(_config.WebServerPort));
            
            #line default
            #line hidden
            this.Write("</td>\r\n</tr>\r\n<tr>\r\n<td style=\"width: 212px; background-color: #CCCCCC;\" class=\"auto-style3\">\r\nSERVIZIO RDP LOCALE</td>\r\n<td style=\"width: 250px; height: 23px;\" class=\"auto-style3\">\r\n");
            
            #line 92 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
 // Uses Contains rather than equality, so any address that includes "localhost" counts as a local
 // RDP service, and a null RdpServerIp throws.
 if (_config.RdpServerIp.Contains("localhost")) 
{ 
            
            #line default
            #line hidden
            this.Write("ATTIVO\r\n\t");
            
            #line 94 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
 } 
else 
{ 
            
            #line default
            #line hidden
            this.Write("DISATTIVO");
            
            #line 96 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
 } 
            
            #line default
            #line hidden
            // The host is fixed text here; only RdpServerPort comes from Settings.
            this.Write("</td>\r\n</tr>\r\n<tr>\r\n<td style=\"width: 212px; background-color: #CCCCCC;\" class=\"auto-style3\">\r\nPORTA SERVIZIO RDP:</td>\r\n<td style=\"width: 250px; height: 23px;\" class=\"auto-style3\">\r\nlocalhost:");
            
            #line 101 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
this.Write(this.ToStringHelper.ToStringWithCulture(_config.RdpServerPort));
            
            #line default
            #line hidden
            this.Write("</td>\r\n</tr>\r\n<tr>\r\n<td style=\"width: 212px; background-color: #CCCCCC;\" class=\"auto-style3\">\r\nCREDENZIALI UTENTE RDP:</td>\r\n<td style=\"width: 250px; height: 23px;\" class=\"auto-style3\">\r\n");
            
            #line 106 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
this.Write(this.ToStringHelper.ToStringWithCulture(_config.RdpUser));
            
            #line default
            #line hidden
            this.Write("@");
            
            #line 106 "F:\wprogetti\pelmerix3\PelmeRix\Dispatcher Utente\report.tt"
this.Write(this.ToStringHelper.ToStringWithCulture(_config.RdpPwd));
            
            #line default
            #line hidden
            // Closes the table and the page; the print button calls window.print in the browser.
            this.Write("</td>\r\n</tr>\r\n</table>\r\n\r\n<button id=\"Button1\" style=\"border: thin solid #0000FF; position: absolute; left: 415px; top: 339px; width: 81px; font-family: Tahoma; font-size: 12px;\" onclick=\"window.print()\">Stampa</button>\r\n\r\n</body>\r\n\r\n</html>\r\n\r\n");
            // Returns everything written so far into the shared buffer.
            return this.GenerationEnvironment.ToString();
        }

        /// <summary>
        /// Stores the settings reference without any check; rendering happens only in
        /// TransformText.
        /// </summary>
        public Report(Settings config)
        {
            _config = config;
        }
    }
    
    #line default
    #line hidden
    #region Base class
    /// <summary>
    /// Base class for this transformation
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.TextTemplating", "14.0.0.0")]
    public partial class ReportBase
    {
        #region Fields
        /// <summary>
        /// Output buffer, created lazily by GenerationEnvironment.
        /// </summary>
        private global::System.Text.StringBuilder generationEnvironmentField;
        private global::System.CodeDom.Compiler.CompilerErrorCollection errorsField;
        /// <summary>
        /// Stack of the lengths of the pieces added by PushIndent, so PopIndent can remove exactly
        /// the last piece.
        /// </summary>
        private global::System.Collections.Generic.List<int> indentLengthsField;
        /// <summary>
        /// Concatenation of all pushed indents, inserted after every newline that Write emits.
        /// </summary>
        private string currentIndentField = "";
        /// <summary>
        /// True when the last text written ended with a newline, which means the next Write must
        /// start with the indent.
        /// </summary>
        private bool endsWithNewline;
        private global::System.Collections.Generic.IDictionary<string, object> sessionField;
        #endregion
        #region Properties
        /// <summary>
        /// The string builder that generation-time code is using to assemble generated output
        /// </summary>
        public System.Text.StringBuilder GenerationEnvironment
        {
            // Created on first access. The setter can swap in another builder, and TransformText
            // then returns that builder's content.
            get
            {
                if ((this.generationEnvironmentField == null))
                {
                    this.generationEnvironmentField = new global::System.Text.StringBuilder();
                }
                return this.generationEnvironmentField;
            }
            set
            {
                this.generationEnvironmentField = value;
            }
        }
        /// <summary>
        /// The error collection for the generation process
        /// </summary>
        public System.CodeDom.Compiler.CompilerErrorCollection Errors
        {
            get
            {
                if ((this.errorsField == null))
                {
                    this.errorsField = new global::System.CodeDom.Compiler.CompilerErrorCollection();
                }
                return this.errorsField;
            }
        }
        /// <summary>
        /// A list of the lengths of each indent that was added with PushIndent
        /// </summary>
        private System.Collections.Generic.List<int> indentLengths
        {
            get
            {
                if ((this.indentLengthsField == null))
                {
                    this.indentLengthsField = new global::System.Collections.Generic.List<int>();
                }
                return this.indentLengthsField;
            }
        }
        /// <summary>
        /// Gets the current indent we use when adding lines to the output
        /// </summary>
        public string CurrentIndent
        {
            get
            {
                return this.currentIndentField;
            }
        }
        /// <summary>
        /// Current transformation session
        /// </summary>
        public virtual global::System.Collections.Generic.IDictionary<string, object> Session
        {
            get
            {
                return this.sessionField;
            }
            set
            {
                this.sessionField = value;
            }
        }
        #endregion
        #region Transform-time helpers
        /// <summary>
        /// Write text directly into the generated output
        /// </summary>
        public void Write(string textToAppend)
        {
            // Null or empty text is ignored and leaves endsWithNewline unchanged.
            if (string.IsNullOrEmpty(textToAppend))
            {
                return;
            }
            // If we're starting off, or if the previous text ended with a newline,
            // we have to append the current indent first.
            if (((this.GenerationEnvironment.Length == 0) 
                        || this.endsWithNewline))
            {
                this.GenerationEnvironment.Append(this.currentIndentField);
                this.endsWithNewline = false;
            }
            // Check if the current text ends with a newline
            if (textToAppend.EndsWith(global::System.Environment.NewLine, global::System.StringComparison.CurrentCulture))
            {
                this.endsWithNewline = true;
            }
            // This is an optimization. If the current indent is "", then we don't have to do any
            // of the more complex stuff further down.
            if ((this.currentIndentField.Length == 0))
            {
                this.GenerationEnvironment.Append(textToAppend);
                return;
            }
            // Everywhere there is a newline in the text, add an indent after it
            textToAppend = textToAppend.Replace(global::System.Environment.NewLine, (global::System.Environment.NewLine + this.currentIndentField));
            // If the text ends with a newline, then we should strip off the indent added at the very end
            // because the appropriate indent will be added when the next time Write() is called
            if (this.endsWithNewline)
            {
                // Example with indent "  " and \r\n newlines: "a\r\nb\r\n" becomes "a\r\n  b\r\n
                // ", and cutting the last two characters leaves "a\r\n  b\r\n"; the next Write
                // adds the indent.
                this.GenerationEnvironment.Append(textToAppend, 0, (textToAppend.Length - this.currentIndentField.Length));
            }
            else
            {
                this.GenerationEnvironment.Append(textToAppend);
            }
        }
        /// <summary>
        /// Write text directly into the generated output
        /// </summary>
        public void WriteLine(string textToAppend)
        {
            // Write may leave endsWithNewline false, so it is forced true after the newline is
            // appended; this makes the next Write indent.
            this.Write(textToAppend);
            this.GenerationEnvironment.AppendLine();
            this.endsWithNewline = true;
        }
        /// <summary>
        /// Write formatted text directly into the generated output
        /// </summary>
        public void Write(string format, params object[] args)
        {
            // Formats with CurrentCulture, unlike ToStringHelper, which defaults to the invariant
            // culture.
            this.Write(string.Format(global::System.Globalization.CultureInfo.CurrentCulture, format, args));
        }
        /// <summary>
        /// Write formatted text directly into the generated output
        /// </summary>
        public void WriteLine(string format, params object[] args)
        {
            this.WriteLine(string.Format(global::System.Globalization.CultureInfo.CurrentCulture, format, args));
        }
        /// <summary>
        /// Raise an error
        /// </summary>
        public void Error(string message)
        {
            // Errors are only collected here; Write and TransformText do not check them.
            System.CodeDom.Compiler.CompilerError error = new global::System.CodeDom.Compiler.CompilerError();
            error.ErrorText = message;
            this.Errors.Add(error);
        }
        /// <summary>
        /// Raise a warning
        /// </summary>
        public void Warning(string message)
        {
            System.CodeDom.Compiler.CompilerError error = new global::System.CodeDom.Compiler.CompilerError();
            error.ErrorText = message;
            error.IsWarning = true;
            this.Errors.Add(error);
        }
        /// <summary>
        /// Increase the indent
        /// </summary>
        public void PushIndent(string indent)
        {
            // Example: PushIndent("\t") then PushIndent("  ") gives CurrentIndent "\t  " and
            // lengths [1, 2]; an empty string records length 0.
            if ((indent == null))
            {
                throw new global::System.ArgumentNullException("indent");
            }
            this.currentIndentField = (this.currentIndentField + indent);
            this.indentLengths.Add(indent.Length);
        }
        /// <summary>
        /// Remove the last indent that was added with PushIndent
        /// </summary>
        public string PopIndent()
        {
            // Pops only the newest piece: from "\t  " with lengths [1, 2] it returns "  " and
            // leaves "\t". An empty stack or a zero-length entry returns "" and keeps the indent.
            string returnValue = "";
            if ((this.indentLengths.Count > 0))
            {
                int indentLength = this.indentLengths[(this.indentLengths.Count - 1)];
                this.indentLengths.RemoveAt((this.indentLengths.Count - 1));
                if ((indentLength > 0))
                {
                    returnValue = this.currentIndentField.Substring((this.currentIndentField.Length - indentLength));
                    this.currentIndentField = this.currentIndentField.Remove((this.currentIndentField.Length - indentLength));
                }
            }
            return returnValue;
        }
        /// <summary>
        /// Remove any indentation
        /// </summary>
        public void ClearIndent()
        {
            // Clears the lengths and the indent text together, which keeps the two consistent.
            this.indentLengths.Clear();
            this.currentIndentField = "";
        }
        #endregion
        #region ToString Helpers
        /// <summary>
        /// Utility class to produce culture-oriented representation of an object as a string.
        /// </summary>
        public class ToStringInstanceHelper
        {
            /// <summary>
            /// Defaults to the invariant culture, and the setter ignores null, so a provider is
            /// always present.
            /// </summary>
            private System.IFormatProvider formatProviderField  = global::System.Globalization.CultureInfo.InvariantCulture;
            /// <summary>
            /// Gets or sets format provider to be used by ToStringWithCulture method.
            /// </summary>
            public System.IFormatProvider FormatProvider
            {
                get
                {
                    return this.formatProviderField ;
                }
                set
                {
                    if ((value != null))
                    {
                        this.formatProviderField  = value;
                    }
                }
            }
            /// <summary>
            /// This is called from the compile/run appdomain to convert objects within an expression block to a string
            /// </summary>
            public string ToStringWithCulture(object objectToConvert)
            {
                // Null is rejected instead of being written as empty text, which makes every value
                // TransformText writes through here mandatory.
                if ((objectToConvert == null))
                {
                    throw new global::System.ArgumentNullException("objectToConvert");
                }
                System.Type t = objectToConvert.GetType();
                // Looks up a public instance ToString(IFormatProvider) by reflection. Types that
                // have one, such as numbers and DateTime, get culture-aware text, and all others
                // fall back to ToString().
                System.Reflection.MethodInfo method = t.GetMethod("ToString", new System.Type[] {
                            typeof(System.IFormatProvider)});
                if ((method == null))
                {
                    return objectToConvert.ToString();
                }
                else
                {
                    return ((string)(method.Invoke(objectToConvert, new object[] {
                                this.formatProviderField })));
                }
            }
        }
        /// <summary>
        /// Each ReportBase instance has its own helper, so changing FormatProvider affects only
        /// that report.
        /// </summary>
        private ToStringInstanceHelper toStringHelperField = new ToStringInstanceHelper();
        /// <summary>
        /// Helper to produce culture-oriented representation of an object as a string
        /// </summary>
        public ToStringInstanceHelper ToStringHelper
        {
            get
            {
                return this.toStringHelperField;
            }
        }
        #endregion
    }
    #endregion
}
