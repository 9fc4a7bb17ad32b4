/*
 * Reads an MSTest .trx results document and turns each UnitTestResult element into an
 * MsTestResult. The constructor loads the document from a path or a stream. ParseTestResults first
 * indexes every UnitTest element by its id into definitions with category traits. It then walks
 * the results: it parses outcome and duration, pulls message and stack trace from
 * Output/ErrorInfo, and links each result to its definition through testId. Every element lookup
 * uses the TeamTest 2010 XML namespace, so a document in another namespace yields no results.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Executors.MsTest
{
    internal class MsTestResultParser
    {
        private readonly XDocument _doc;
        private const string Namespace = "http://microsoft.com/schemas/VisualStudio/TeamTest/2010";
        private static readonly XName UnitTestOutput = XName.Get("Output", Namespace);
        private static readonly XName UnitTestErrorInfo = XName.Get("ErrorInfo", Namespace);
        private static readonly XName UnitTestOutputMessage = XName.Get("Message", Namespace);
        private static readonly XName UnitTestOutputStackTrace = XName.Get("StackTrace", Namespace);
        private static readonly XName UnitTestResult = XName.Get("UnitTestResult", Namespace);
        private static readonly XName UnitTest = XName.Get("UnitTest", Namespace);
        private static readonly XName TestMethod = XName.Get("TestMethod", Namespace);
        private static readonly XName TestCategory = XName.Get("TestCategory", Namespace);
        private static readonly XName TestCategoryItem = XName.Get("TestCategoryItem", Namespace);

        /// <summary>
        /// Filled by InitializeTestDefinitions and keyed by the UnitTest id Guid, so each result
        /// can find its test by testId.
        /// </summary>
        private readonly Dictionary<Guid, MsTestDefinition> _testDefinitions;

        public MsTestResultParser(string trxfile)
        {
            Check.NotNull(trxfile, "trxfile");

            // The whole document is read here, so a missing file or malformed XML throws from the
            // constructor rather than during parsing.
            _doc = XDocument.Load(trxfile);
            _testDefinitions = new Dictionary<Guid, MsTestDefinition>();
        }

        internal MsTestResultParser(Stream trxStream)
        {
            Check.NotNull(trxStream, "trxStream");

            _doc = XDocument.Load(trxStream);
            _testDefinitions = new Dictionary<Guid, MsTestDefinition>();
        }

        private void InitializeTestDefinitions()
        {
            // Each UnitTest needs id and name attributes and a TestMethod child with codeBase and
            // className; if any is absent, the missing element or attribute causes a
            // NullReferenceException.
            foreach (var ut in _doc.Descendants(UnitTest))
            {
                var msTestDefiniion = new MsTestDefinition(GetTraits(ut))
                    {
                        AssemblyName = ut.Element(TestMethod).Attribute("codeBase").Value,
                        FullClassName = ut.Element(TestMethod).Attribute("className").Value,
                        TestName = ut.Attribute("name").Value
                    };
                // Add throws on a repeated id. The dictionary is never cleared, so each parser
                // supports a single ParseTestResults call.
                _testDefinitions.Add(new Guid(ut.Attribute("id").Value), msTestDefiniion);
            }
        }

        private IEnumerable<ITestTrait> GetTraits(XElement unitTest)
        {
            // Flattens every TestCategoryItem under any TestCategory descendant into a trait named
            // by its TestCategory attribute. ToArray fixes the list so the XML is not queried
            // again, and a test with no categories gets an empty array.
            return unitTest
                .Descendants(TestCategory)
                .SelectMany(tc => tc.Elements(TestCategoryItem).Select(tci => new MsTestTrait { Name = tci.Attribute("TestCategory").Value })).ToArray();
        }

        public IEnumerable<MsTestResult> ParseTestResults()
        {
            InitializeTestDefinitions();
            // Presizing the list to the result count walks the descendants one extra time.
            var testResults = new List<MsTestResult>(_doc.Descendants(UnitTestResult).Count());
            foreach (var ca in _doc.Descendants(UnitTestResult))
            {
                var utr = new MsTestResult();
                // Outcome text is matched to TestOutcome ignoring case, so "Passed" and "passed"
                // both work. A value with no enum member throws ArgumentException, and a missing
                // attribute gives Unknown.
                utr.Outcome = ca.Attribute("outcome") != null ? (TestOutcome)Enum.Parse(typeof(TestOutcome), ca.Attribute("outcome").Value, true) : TestOutcome.Unknown;
                // Parsed with TimeSpan.Parse, so "00:00:01.5" gives 1.5 seconds; a missing
                // attribute gives zero and malformed text throws.
                utr.ElapsedTime = ca.Attribute("duration") != null ? TimeSpan.Parse(ca.Attribute("duration").Value) : TimeSpan.Zero;
                utr.Output = FindTestOutput(ca);
                // testId is required here; an id that matches no UnitTest gives a null Definition
                // rather than an error.
                utr.Definition = GetTestDefinition(new Guid(ca.Attribute("testId").Value));

                testResults.Add(utr);
            }
            return testResults;
        }

        private MsTestDefinition GetTestDefinition(Guid testId)
        {
            MsTestDefinition definition;
            if (_testDefinitions.TryGetValue(testId, out definition))
            {
                return definition;
            }
            return null;
        }

        /// <summary>
        /// Always returns an object. Message and Exception stay null unless Output/ErrorInfo holds
        /// Message or StackTrace children, and each is filled on its own.
        /// </summary>
        private static MsTestOutput FindTestOutput(XElement unitTestResultElem)
        {
            var result = new MsTestOutput();
            var output = unitTestResultElem.Element(UnitTestOutput);
            if (output != null)
            {
                var errorInfo = output.Element(UnitTestErrorInfo);
                if (errorInfo != null)
                {
                    var message = errorInfo.Element(UnitTestOutputMessage);
                    var stacktrace = errorInfo.Element(UnitTestOutputStackTrace);
                    if (message != null || stacktrace != null)
                    {
                        if (message != null)
                            result.Message = message.Value;
                        if (stacktrace != null)
                            result.Exception = stacktrace.Value;
                    }
                }
            }
            return result;
        }
    }
}
