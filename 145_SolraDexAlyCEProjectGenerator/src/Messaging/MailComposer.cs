/*
 * Builds and sends a report mail about a generation run through an IMailService, catching any
 * failure and reporting it through the generation context's output manager. The request is filled
 * in order: server settings, sender credentials, recipients from ApplicationOptions.Messaging,
 * then the body and attachments. The body comes from an embedded XSLT applied to an XML summary of
 * projects and test cases taken from the context's "TestSuite" property. Attachments are the
 * current log files, an HTML unit test report from a second embedded XSLT, an optional traits
 * image and an optional importer log next to the executing assembly.
 */
using System;
using System.IO;
using System.Net.Mail;
using System.Net.Mime;
using System.Reflection;
using System.Text;
using System.Threading.Tasks;
using System.Xml;
using System.Xml.Linq;
using System.Xml.XPath;
using System.Xml.Xsl;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Model.Mail;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Messaging
{
    /// <summary>
    /// Holds no state; each call rebuilds everything from GenerationContext.Current and
    /// ApplicationOptions.
    /// </summary>
    internal class MailComposer
    {
        /// <summary>
        /// The Email composing and sending method
        /// </summary>
        /// <param name="mailService">the mail service</param>
        /// <returns>Task</returns>
        public async Task ComposeMailAndSendAsync(IMailService mailService)
        {
            Check.NotNull(mailService, "mailService");

            // Any exception from setup, body building or sending is reported at Error priority and
            // not rethrown, so the returned task still completes normally.
            try
            {
                var request = new MailRequest();
                SetupServerConfiguration(request);
                SetupMailSender(request);
                SetupRecipients(request);

                // Both streams must stay open until SendAsync has finished, because the linked
                // image and the traits attachment point at them; the using blocks close them only
                // after the await.
                using (var evaluationResultStream = new System.IO.MemoryStream())
                {
                    using (var testTraitsTraits = new System.IO.MemoryStream())
                    {
                        await BuildMailBodyAsync(request, evaluationResultStream, testTraitsTraits);
                        await mailService.SendAsync(request);
                    }
                }
            }
            catch (Exception ex)
            {
                GenerationContext.Current.OutputManager.Inform($"Exception while sending mail: {ex}", PriorityLevel.Error);
            }
        }
        
        /// <summary>
        /// Overloaded method of the Email sending method
        /// </summary>
        /// <returns>Task</returns>
        public Task ComposeMailAndSendAsync()
        {
            // Uses a new default MailService for each call.
            return ComposeMailAndSendAsync(new MailService());
        }

        /// <summary>
        /// Fills the body, subject, HTML view and attachments of the request; the two streams are
        /// read from their start and the traits stream is attached only when it holds data.
        /// </summary>
        private async Task BuildMailBodyAsync(MailRequest request, Stream evaluationResultStream, Stream testTraitsStream)
        {
            // Also sets the subject on the request as a side effect.
            var mailBody = GetMailBody(request);
            request.MessageInfo.Body = mailBody;

            // The HTML alternate view carries the same body text so the image can be linked into
            // it.
            var htmlView = AlternateView.CreateAlternateViewFromString(mailBody, null, "text/html");

            // Rewinds both streams so the linked resource and the attachment are read from the
            // first byte.
            evaluationResultStream.Seek(0, System.IO.SeekOrigin.Begin);
            testTraitsStream.Seek(0, System.IO.SeekOrigin.Begin);

            // The content id lets the HTML refer to the image as cid:imageId.
            var imagelink = new LinkedResource(evaluationResultStream, "image/png");
            imagelink.ContentId = "imageId";
            imagelink.TransferEncoding = TransferEncoding.Base64;
            htmlView.LinkedResources.Add(imagelink);

            request.MessageInfo.AlternateView = htmlView;

            foreach (var logFile in LogManager.GetLogFilesPath())
            {
                using (var sr = new System.IO.StreamReader(logFile))
                {
                    // Each log file is read fully into memory and attached under its own file
                    // name.
                    request.MessageInfo.Attachments.Add(Tuple.Create<Stream, string>(new MemoryStream(Encoding.ASCII.GetBytes(sr.ReadToEnd())), FileUtils.GetFileName(logFile)));
                }
            }

            string html = GetHtmlTableResult();
            request.MessageInfo.Attachments.Add(Tuple.Create<Stream, string>(new MemoryStream(Encoding.ASCII.GetBytes(html)), "UnitTestReport.html"));

            // An empty traits stream (length 0) adds no attachment.
            if (testTraitsStream.Length > 0)
            {
                request.MessageInfo.Attachments.Add(Tuple.Create<Stream, string>(testTraitsStream, $"TestTraits.png"));
            }

            // Location's directory can be null or empty, so it is checked before being combined
            // with the file name.
            var executingFolder = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            
            if (!string.IsNullOrEmpty(executingFolder) && Directory.Exists(executingFolder))
            {
                var filePath = Path.Combine(executingFolder, "SolraDex.AlyCE.ViewModelMetadataImporter.log");
                if (File.Exists(filePath))
                {
                    // Copies the file into memory so the file handle is closed before the mail is
                    // sent; the copy is rewound for the reader.
                    var stream = new MemoryStream();
                    using (var fileStream = File.OpenRead(filePath))
                    {
                        fileStream.CopyTo(stream);
                    }
                    stream.Seek(0, SeekOrigin.Begin);

                    request.MessageInfo.Attachments.Add(Tuple.Create<Stream, string>(stream, "ViewModelMetadataImporter.log"));
                }
            }
            
            LogManager.Reactivate();
        }

        /// <summary>
        /// Copies sender credentials and address from the messaging options.
        /// </summary>
        private static void SetupMailSender(MailRequest request)
        {
            request.UserInfo.Domain = ApplicationOptions.Messaging.UserDomain;
            request.UserInfo.User = ApplicationOptions.Messaging.Username;
            request.UserInfo.Password = ApplicationOptions.Messaging.Password;
            request.SenderInfo.Address = ApplicationOptions.Messaging.SenderAddress;
            request.SenderInfo.DisplayName = ApplicationOptions.Messaging.SenderName;
        }
        private static void SetupRecipients(MailRequest request)
        {
            foreach (MailRecipientElement recipient in ApplicationOptions.Messaging.Recipients)
            {
                // A recipient name listed more than once in the options is added only once.
                if (!request.Recipients.Any(r => r.Equals(recipient.Name)))
                    request.Recipients.Add(recipient.Name);
            }
        }

        /// <summary>
        /// Copies SSL, host and port from the messaging options.
        /// </summary>
        private static void SetupServerConfiguration(MailRequest request)
        {
            request.ServerConfiguration.EnableSsl = ApplicationOptions.Messaging.EnableSsl;
            request.ServerConfiguration.Host = ApplicationOptions.Messaging.ServerName;
            request.ServerConfiguration.Port = ApplicationOptions.Messaging.ServerPort;
        }

        /// <summary>
        /// Renders the HTML body from GenerationReport.xslt and sets the subject to the suite name
        /// followed by the result text.
        /// </summary>
        private static string GetMailBody(MailRequest request)
        {
            var transformer = new XslCompiledTransform();
            // The resource name is the declaring type's namespace plus the file name, loaded
            // through EmbeddedResourceResolver.
            transformer.Load(MethodBase.GetCurrentMethod().DeclaringType.Namespace + ".GenerationReport.xslt", XsltSettings.TrustedXslt, new EmbeddedResourceResolver());

            var writer = new StringWriter();
            var argumentList = new XsltArgumentList();

            // Elapsed time is now minus the context's "StartTime" value, as TimeSpan text such as
            // "01:02:03" plus fractional seconds.
            var executionTimeSpan = (DateTime.Now - GenerationContext.Current.GetProperty<DateTime>("StartTime")).ToString();
            // Errors take precedence: a run with errors and warnings is "Failed", warnings alone
            // give "Partially succeeded", neither gives "Successful".
            string result = "Successful";
            if (GenerationContext.Current.Result.HasErrors)
            {
                result = "Failed";
            }
            else if (GenerationContext.Current.Result.HasWarnings)
            {
                result = "Partially succeeded";
            }

            // Falls back to TestSuite.Empty, so the XML has empty projects and tests elements when
            // no suite was stored.
            var testSuite = GetTestSuite();
            var projectMessages = new XElement("projects",
                testSuite.Projects.Select(p => new XElement("project",
                    new XAttribute("name", p.Name),
                    new XAttribute("errors", p.BuildStatus.ErrorCount),
                    new XAttribute("warnings", p.BuildStatus.WarningCount))));

            var testMessages = new XElement("tests",
                testSuite.Projects.SelectMany(p => p.TestCases).Select(tc => new XElement("test",
                    new XAttribute("name", tc.Name),
                    new XAttribute("outcome", tc.Outcome))));

            // Passed and Completed both count as successful.
            int success = testSuite.Projects.SelectMany(project => project.TestCases).Count(tc => tc.Outcome == TestOutcome.Passed || tc.Outcome == TestOutcome.Completed);
            // Every other outcome counts as failed, so Inconclusive, NotRunnable and NotExecuted
            // cases are also included in this count.
            int failed = testSuite.Projects.SelectMany(project => project.TestCases).Count(tc => tc.Outcome != TestOutcome.Passed && tc.Outcome != TestOutcome.Completed);
            int inconclusive = testSuite.Projects.SelectMany(project => project.TestCases).Count(tc => tc.Outcome == TestOutcome.Inconclusive);
            int notrunnable = testSuite.Projects.SelectMany(project => project.TestCases).Count(tc => tc.Outcome == TestOutcome.NotRunnable);
            int notexecuted = testSuite.Projects.SelectMany(project => project.TestCases).Count(tc => tc.Outcome == TestOutcome.NotExecuted);
            // Build errors are the sum of code generation errors and project compilation errors in
            // the result messages.
            int failedBuilds = GenerationContext.Current.Result.Messages.OfType<CodeGenerationError>().Count() + GenerationContext.Current.Result.Messages.OfType<ProjectCompilationError>().Count();
            // The transform input is a root element holding the projects and tests elements; the
            // counts travel as XSLT parameters with an empty namespace.
            var message = new XElement("root", projectMessages, testMessages);
            argumentList.AddParam("build-name", "", testSuite.Name);
            argumentList.AddParam("build-result", "", result);
            argumentList.AddParam("build-elapsed", "", executionTimeSpan);
            // The end time is formatted as day name, day/month/year and 24-hour time.
            argumentList.AddParam("build-endtime", "", DateTime.Now.ToString("ddd dd/MM/yyyy HH:mm:ss"));
            argumentList.AddParam("build-warnings", "", GenerationContext.Current.Result.Messages.OfType<CodeGenerationWarning>().Count());
            argumentList.AddParam("build-errors", "", failedBuilds);
            argumentList.AddParam("test-succeded", "", success);
            argumentList.AddParam("test-failed", "", failed);
            argumentList.AddParam("test-inconclusive", "", inconclusive);
            argumentList.AddParam("test-notexecuted", "", notexecuted);
            argumentList.AddParam("test-notrunnable", "", notrunnable);

            transformer.Transform(message.CreateNavigator(), argumentList, writer);
            request.MessageInfo.Subject = $"{testSuite.Name} - {result}";
            return writer.ToString();
        }

        private static TestSuite GetTestSuite()
        {
            // Returns TestSuite.Empty when the context holds no "TestSuite" property.
            return GenerationContext.Current.GetProperty<TestSuite>("TestSuite") ?? TestSuite.Empty;
        }

        /// <summary>
        /// Builds one testresult element per test case across all projects and renders them with
        /// TestResultTemplate.xslt, passing the embedded CSS as the "css" parameter.
        /// </summary>
        private static string GetHtmlTableResult()
        {
            var testSuite = GetTestSuite();
            var testCases = testSuite.Projects.SelectMany(p => p.TestCases);
            var messages = new XElement("testresultCollection");


            foreach (var tc in testCases)
            {
                // The test output text and a Message element share the Output element.
                var message = new XElement("testresult", new XElement("result",
                        new XElement("TestName", tc.Name),
                        new XElement("Output",
                                     tc.Detail.Output,
                                     new XElement("Message", tc.Detail.Message)),
                        new XElement("Outcome", tc.Outcome),
                        new XElement("ExecutionTime", tc.ExecutionTime.ToString()),
                        new XElement("FullClassName", tc.Detail.FullClassName)));

                messages.Add(message);
            }

            var testresult = new XElement("root", messages);

            var transformer = new XslCompiledTransform();
            transformer.Load(MethodBase.GetCurrentMethod().DeclaringType.Namespace + ".TestResultTemplate.xslt", XsltSettings.TrustedXslt, new EmbeddedResourceResolver());

            var writer = new StringWriter();
            var argumentList = new XsltArgumentList();

            argumentList.AddParam("css", "", GetCss());


            transformer.Transform(testresult.CreateNavigator(), argumentList, writer);
            return writer.ToString();
        }

        /// <summary>
        /// Reads the embedded Mail.css resource as text; a missing resource yields a null stream,
        /// which makes the StreamReader constructor throw.
        /// </summary>
        private static string GetCss()
        {
            string css;
            System.IO.Stream dataStream = null;

            try
            {
                dataStream = Assembly.GetExecutingAssembly().GetManifestResourceStream(MethodBase.GetCurrentMethod().DeclaringType.Namespace + ".Mail.css");
                using (var sr = new System.IO.StreamReader(dataStream))
                {
                    css = sr.ReadToEnd();
                }
            }
            finally
            {
                // The stream is disposed in finally even when reading fails.
                if (dataStream != null)
                {
                    dataStream.Dispose();
                }
            }

            return css;
        }
        /// <summary>
        /// Resolves XSLT URIs to embedded resources of the executing assembly.
        /// </summary>
        private class EmbeddedResourceResolver : XmlUrlResolver
        {
            public override object GetEntity(Uri absoluteUri, string role, Type ofObjectToReturn)
            {
                // Only the file name part of the URI is used as the manifest resource name, so the
                // directory the URI was resolved against does not matter.
                return Assembly.GetExecutingAssembly().GetManifestResourceStream(Path.GetFileName(absoluteUri.AbsolutePath));
            }
        }
    }
}
