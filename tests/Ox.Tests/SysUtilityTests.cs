using System.Collections.Generic;
using System.Diagnostics;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using Ox.Framework.Sys.Utils;
using Ox.ProxyApplicationServices;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Sys.OxComponentModel.OxPlugIn;
using Ox.Sys.OxDiagnostics;
using Xunit;

namespace Ox.Tests
{
    public class SysUtilityTests
    {
        [Fact]
        public void ASpecificCultureMapsToItsLanguage()
        {
            Assert.Equal(ValnetiaCultureInfo.fr, CultureInfoHelper.GetValnetiaCultureInfo("fr-FR"));
            Assert.Equal(ValnetiaCultureInfo.it, CultureInfoHelper.GetValnetiaCultureInfo("it-IT", ValnetiaCultureInfo.en));
        }

        private sealed class Recorder : TraceListener
        {
            public readonly StringBuilder Text = new StringBuilder();
            public override void Write(string message) { Text.Append(message); }
            public override void WriteLine(string message) { Text.AppendLine(message); }
        }

        [Fact]
        public void ADisposedTraceComponentNoLongerForwardsTrace()
        {
            Recorder recorder = new Recorder();
            OxTraceListenerComponent component = new OxTraceListenerComponent();
            component.Listener = recorder;
            component.Dispose();
            Trace.WriteLine("after dispose");
            Assert.DoesNotContain("after dispose", recorder.Text.ToString());
        }

        [Fact]
        public void ADefaultPlugInSetupIsCopied()
        {
            OxPlugInLoaderSetup setup = new OxPlugInLoaderSetup { ApplicationName = "app", ShadowCopyFiles = true };
            OxPlugInLoaderSetup copy = new OxPlugInLoaderSetup(setup);
            Assert.Equal("app", copy.ApplicationName);
            Assert.True(copy.ShadowCopyFiles);
        }

        public static Dictionary<string, int> Counts() { return null; }

        [Fact]
        public void AReturnTypeWithTwoTypeArgumentsIsDescribed()
        {
            string text = ReflexionUtils.GetSignature_MethodeInfo(typeof(SysUtilityTests).GetMethod("Counts"), InfosTargetSite.ReturnDescription);
            Assert.StartsWith("Dictionary<String,Int32> ", text);
        }

        private static void Answer(TcpListener server, string reply)
        {
            using (TcpClient client = server.AcceptTcpClient())
            {
                NetworkStream stream = client.GetStream();
                byte[] buffer = new byte[4096];
                StringBuilder request = new StringBuilder();
                while (!request.ToString().Contains("\r\n\r\nv=1"))
                    request.Append(Encoding.ASCII.GetString(buffer, 0, stream.Read(buffer, 0, buffer.Length)));
                if (reply != null)
                {
                    byte[] bytes = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK\r\nContent-Length: " + reply.Length + "\r\nConnection: close\r\n\r\n" + reply);
                    stream.Write(bytes, 0, bytes.Length);
                }
            }
        }

        [Fact]
        public void APostThatSucceedsOnRetryIsReportedAsASuccess()
        {
            TcpListener server = new TcpListener(IPAddress.Loopback, 0);
            server.Start();
            Thread thread = new Thread(() => { Answer(server, null); Answer(server, "<ResultService/>"); }) { IsBackground = true };
            thread.Start();
            HttpFormPost post = new HttpFormPost("http://127.0.0.1:" + ((IPEndPoint)server.LocalEndpoint).Port + "/call.aspx");
            post.NewFormValue("v", "1");
            int asked = 0;
            post.OnError += (sender, args) => { asked++; args.Retry = args.CanRetry && asked == 1; };
            IDataResult<string> result = HttpHelper.Transfert_FormPost(post);
            server.Stop();
            Assert.Equal(1, asked);
            Assert.False(result.IsError, result.ErrorDetails);
            Assert.Null(result.ErrorDetails);
            Assert.Equal("<ResultService/>", result.Data);
        }
    }

    [Collection("WebServices")]
    public class TokenSignInTests
    {
        private readonly FakeWebServices services;

        public TokenSignInTests(FakeWebServices services)
        {
            this.services = services;
        }

        [Fact]
        public void ARefusedTokenLeavesTheUserSignedOut()
        {
            services.Replies["TokenServices"] = FakeWebServices.Result(StatusCodeHelperCodes.Unauthorized, "Invalid token", null);
            PelmeZaHelpers.Authentication("app-1", "bad");
            Assert.False(PelmeZaHelpers.IsAuthentication);
            services.SignIn();
            Assert.True(PelmeZaHelpers.IsAuthentication);
        }
    }
}
