/*
 * Describes one project's MSTest suite. It holds the same TestFormat-tagged options as
 * MsTestOption, the project it belongs to, and an AssemblyName view over the container list. The
 * category, settings and assembly setters check their input at once. They throw on a blank
 * category or on a file that does not exist.
 */
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Executors.MsTest
{
    internal class MsTestSuite : ITestSuite
    {
        [TestFormat("/testcontainer:\"{0}\"", FormatPropertyType.Enumerable)]
        internal IEnumerable<string> TestContainers { get { return _testAssemblies; } }

        [TestFormat("/category:\"{0}\"", FormatPropertyType.Normal)]
        public string Category
        {
            get { return _category; }
            set
            {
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
                // File.Exists returns false for null, so a null path throws FileNotFoundException
                // here too.
                if (!File.Exists(value)) throw new FileNotFoundException("MsTest, cannot find testsettings file at " + value);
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
            if (!File.Exists(assembly)) throw new FileNotFoundException("MsTest, cannot find assembly " + assembly);
            // On a fresh suite the first call replaces the empty entry, leaving one item, and a
            // second call appends, leaving two. If AssemblyName was set first, the first call here
            // appends instead.
            if (_testAssemblies.Count == 1 && string.IsNullOrEmpty(_testAssemblies[0])) _testAssemblies[0] = assembly;
            else _testAssemblies.Add(assembly);
        }

        public string AssemblyName
        {
            // SingleOrDefault returns the one entry, which is the empty string on a fresh suite,
            // but throws InvalidOperationException once the list holds two or more assemblies.
            get { return _testAssemblies.SingleOrDefault(); }
            set
            {
                if (!File.Exists(value)) throw new FileNotFoundException("MsTest, cannot find assembly " + value);
                // Always overwrites index 0, so with several assemblies it replaces only the first
                // and leaves the rest.
                _testAssemblies[0] = value;
            }
        }

        public IProject ContainingProject { get; set; }


        /// <summary>
        /// Starts with one empty entry so AssemblyName can write index 0; AddTestAssembly fills
        /// that empty entry first and appends only once it is taken.
        /// </summary>
        private readonly List<string> _testAssemblies = new List<string>() { string.Empty };
        private string _category;
        private string _testSettings;
    }
}
