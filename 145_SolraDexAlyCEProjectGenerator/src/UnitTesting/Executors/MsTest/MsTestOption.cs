/*
 * Collects the command-line options for one test run. Each property carries a TestFormat pattern
 * and a format type, and these are used when MsTestWrapper passes the option to
 * ObjectStringFormatter.FormatOption. SplitTestRun turns a multi-assembly option into a sequence
 * of options with one assembly each. Each of them copies the category, settings and flags and gets
 * its own numbered results file name.
 */
using System;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model;
using System.Collections.Generic;
using System.IO;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Executors.MsTest
{
    public class MsTestOption
    {
        [TestFormat("/testcontainer:\"{0}\"", FormatPropertyType.Enumerable)]
        internal IEnumerable<string> TestContainers { get { return _testAssemblies; } }

        [TestFormat("/category:\"{0}\"", FormatPropertyType.Normal)]
        public string Category
        {
            get { return _category; }
            set
            {
                // Null, empty or whitespace-only values are rejected, so Category stays null until
                // a real value is set.
                if (string.IsNullOrWhiteSpace(value)) throw new ArgumentException("MsTest, cannot set a null category");
                _category = value;
            }
        }

        [TestFormat("/testsettings:\"{0}\"", FormatPropertyType.Normal)]
        public string TestSettings
        {
            get { return _testSettings; }
            set
            {
                // The settings file must already exist when the property is set; a failed check
                // throws FileNotFoundException and leaves the old value in place.
                if (!FileUtils.FileExists(value)) throw new FileNotFoundException("MsTest, cannot find testsettings file at " + value);
                _testSettings = value;
            }
        }

        [TestFormat("/resultsfile:\"{0}\"", FormatPropertyType.Normal)]
        public string ResultsFile { get; set; }

        [TestFormat("/noisolation", FormatPropertyType.Conditional)]
        public bool NoIsolation { get; set; }

        [TestFormat("/nologo", FormatPropertyType.Conditional)]
        public bool NoLogo { get; set; }

        /// <summary>
        /// Adding test target
        /// </summary>
        /// <param name="assembly">full path for assembly name</param>
        public void AddTestAssembly(string assembly)
        {
            // Assemblies are kept in the order added, which fixes the run numbers SplitTestRun
            // assigns; duplicates are not filtered.
            if (!File.Exists(assembly)) throw new FileNotFoundException("MsTest, cannot find assembly " + assembly);
            _testAssemblies.Add(assembly);
        }

        public IEnumerable<MsTestOption> SplitTestRun()
        {
            // The counter is pre-incremented, so the first assembly gets run 1. The iterator is
            // lazy: clones are built, and their assemblies checked again, only as the caller
            // enumerates.
            var resultFile = 0;
            foreach (var testAssembly in _testAssemblies)
            {
                yield return CloneTestRun(testAssembly, ++resultFile);
            }
        }

        private MsTestOption CloneTestRun(string testAssembly, int i)
        {
            // The settings path is copied straight to the field, so it is not checked again for
            // each cloned run.
            var option = new MsTestOption {_category = Category, _testSettings = TestSettings, NoIsolation = NoIsolation, NoLogo = NoLogo};
            // Built from ResultsFile's name without extension, so "results.trx" with i = 2 gives
            // "results_run_2.trx".
            option.ResultsFile = String.Format("{0}_run_{1}.trx", FileUtils.GetFileNameWithoutExtension(ResultsFile), i);
            // Going through AddTestAssembly checks again that the file exists, so an assembly
            // deleted after it was added throws while the split is being enumerated.
            option.AddTestAssembly(testAssembly);
            return option;
        }

        private readonly List<string> _testAssemblies = new List<string>();
        private string _category;
        private string _testSettings;
    }
}
