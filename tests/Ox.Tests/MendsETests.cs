using System.Collections.Generic;
using System.Diagnostics;
using System.Text;
using Ox.Framework.Sys.Utils;
using Ox.ProxyApplicationServices;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Sys.OxComponentModel.OxPlugIn;
using Ox.Sys.OxDiagnostics;
using Xunit;

namespace Ox.Tests
{
    public class MendsETests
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
            string text = ReflexionUtils.GetSignature_MethodeInfo(typeof(MendsETests).GetMethod("Counts"), InfosTargetSite.ReturnDescription);
            Assert.StartsWith("Dictionary<String,Int32> ", text);
        }
    }

    [Collection("WebServices")]
    public class MendsEAuthenticationTests
    {
        private readonly FakeWebServices services;

        public MendsEAuthenticationTests(FakeWebServices services)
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
