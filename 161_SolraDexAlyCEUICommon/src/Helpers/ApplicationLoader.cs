/*
 * Turns text shaped like 'AssemblyName, Form.Type.Name', optionally with '<T1|T2>' type arguments,
 * into a form instance. Load passes the text to HostLoad, which checks and splits it, resolves any
 * type arguments and confirms that '<AssemblyName>.dll' exists relative to the current directory.
 * Create then hands the absolute path to RemoteProxy.Start. Errors raised inside Create are logged
 * and swallowed, so Load returns null in that case, while bad input rejected by HostLoad throws to
 * the caller.
 */
using System;
using System.IO;
using System.Linq;
using System.Diagnostics;
using System.Security.Permissions;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.UI.Common.Helpers
{
    public static class ApplicationLoader
    {
        private static readonly ILogManager Logger = LogService.GetInstance();

        /// <summary>
        /// Returns null when the form could not be created, because Create logs and swallows those
        /// errors; argument and missing-file errors from HostLoad still propagate.
        /// </summary>
        public static BaseForm Load(string formName)
        {
            BaseForm baseForm;

            HostLoad(formName, out baseForm);

            return baseForm;
        }

        private static void HostLoad(string formName, out BaseForm baseForm)
        {
            if (string.IsNullOrEmpty(formName))
            {
                throw new ArgumentNullException("formName");
            }

            // The current directory is checked here and is also the base for the relative '.dll'
            // path checked below, which Path.GetFullPath makes absolute.
            var location = Environment.CurrentDirectory;
            if (!Directory.Exists(location))
            {
                throw new DirectoryNotFoundException(string.Format("directory not found: {0}", location));
            }

            // Only the first two comma-separated parts are used, and any further parts are
            // ignored. For example, 'Lib, Lib.Forms.Grid' yields 'Lib' and ' Lib.Forms.Grid', both
            // trimmed below.
            var longForm = formName.Split(new[] {','}, StringSplitOptions.RemoveEmptyEntries);
            if (longForm.Length < 2)
            {
                throw new ArgumentException(string.Format("Expected 'AssemblyFullName, FormFullName' but was '{0}'", formName));
            }

            var assemblyName = longForm[0];
            if (string.IsNullOrEmpty(assemblyName))
            {
                throw new ArgumentException("AssemblyFullName not specified");
            }

            assemblyName = assemblyName.Trim();

            var formName2 = longForm[1];
            if (string.IsNullOrEmpty(formName2))
            {
                throw new ArgumentException("FormFullName not specified");
            }

            formName2 = formName2.Trim();

            Type[] genericTypeParameters = null;
            // The brackets are searched in the whole input, and '<' must come before the first
            // '>'. For 'Lib, Lib.Grid<System.String|System.Int32>' the text between them splits on
            // '|' into two names. Each name is resolved with Type.GetType(s, true), which throws
            // if it cannot be resolved. The form name is then cut back to 'Lib.Grid'.
            var generidInfoBegin = formName.IndexOf('<');
            if (generidInfoBegin != -1)
            {
                var searchFrom = generidInfoBegin + 1;
                var generidInfoEnd = formName.IndexOf('>');
                var length = generidInfoEnd - generidInfoBegin - 1; // it must be in order
                
                genericTypeParameters = formName.Substring(searchFrom, length)
                                                .Split(new[] {'|'}, StringSplitOptions.RemoveEmptyEntries)
                                                .Select(t => t.Trim())
                                                .Select(s => Type.GetType(s,true))
                                                .ToArray();

                generidInfoBegin = formName2.IndexOf('<');
                formName2 = formName2.Substring(0, generidInfoBegin);
            }

            var assemblyFile = string.Format("{0}.dll", assemblyName);
            

            if (!File.Exists(assemblyFile))
            {
                throw new FileNotFoundException("expected file not found", assemblyFile);
            }

            Create(Path.GetFullPath(assemblyFile), formName2, genericTypeParameters, out baseForm);
        }

        private static void Create(string assemblyFile, string formName, Type[] genericTypes, out BaseForm baseForm)
        {
            if (string.IsNullOrEmpty(assemblyFile))
            {
                throw new ArgumentNullException("assemblyFile");
            }

            if (string.IsNullOrEmpty(formName))
            {
                throw new ArgumentNullException("formName");
            }

            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("Loading '{0}'", Path.GetFileName(assemblyFile));
            }

            baseForm = null;

            try
            {
                // The AppDomain returned by Start is discarded here; only the out form is used.
                RemoteProxy.Start(assemblyFile, formName, genericTypes, out baseForm);
            }
            catch (Exception e)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("HosterLoader Create error");
                    Logger.Error(e);
                }
            }

        }
    }
}
