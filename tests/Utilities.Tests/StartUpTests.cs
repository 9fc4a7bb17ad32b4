using System;
using System.Globalization;
using System.Linq;
using System.Threading;
using Kernel.Tests;
using SolraDex.AlyCE.BuiltinStartUp;
using SolraDex.AlyCE.Services;
using Xunit;

namespace Utilities.Tests
{
    /// <summary>
    /// 123: a tool's session bootstrap, with the licence 5070 check that only warns.
    /// </summary>
    [Collection("Session")]
    public class StartUpTests : SessionTestBase
    {
        [Fact]
        public void SessionInitialize_LicenceRefused_WarnsAndKeepsTheSession()
        {
            FakeDatabase.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 0, "11111111", "2222222222222222", new DateTime(2020, 1, 1) },
                new object[] { 1, "01234567897", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });

            OpenSession();

            Assert.True(Logged("Warn", "CheckLicense => 'license '5070' not valid'"));
            Assert.Equal("mario", FrameworkServices.Session.UserAccount.UserName);
            Assert.Equal("1", FrameworkServices.Session.UserConfiguration.CompanyCode);

            SessionUtils.SessionTerminate();
            Assert.Null(FrameworkServices.Session);
        }

        [Fact]
        public void SessionInitialize_NoLicenceRow_GivesNoWarning()
        {
            OpenSession();

            // The licence 5070 was looked for, then its start licence 5068: with neither row the check
            // lets the session go on to the version check, with no warning.
            Assert.Equal(new object[] { 5070L, 5068L }, FakeDatabase.Executed.Where(c => c.CommandText.Contains("FW63_LICENZE")).Select(c => c.Parameter("pCodLicenza")).ToArray());
            Assert.NotEmpty(FakeDatabase.Executed.Where(c => c.CommandText.Contains("FW95_SETTINGS")));
            Assert.False(Logged("Warn", "CheckLicense"));
        }

        [Fact]
        public void SessionInitialize_UnknownUserOrMissingArguments_Fails()
        {
            Assert.Throws<ArgumentNullException>(() => SessionUtils.SessionInitialize("", "x", null, "1", "AlyCETest", null));
            Assert.ThrowsAny<Exception>(() => SessionUtils.SessionInitialize("nobody", "x", null, "1", "AlyCETest", null));
        }

        [Fact]
        public void ForceThreadCulture_OtherThanTheSession_IsSetAndWarned()
        {
            OpenSession();
            var saved = Thread.CurrentThread.CurrentCulture;
            var savedUi = Thread.CurrentThread.CurrentUICulture;
            try
            {
                SessionUtils.ForceThreadCulture("it-IT");

                Assert.Equal("it-IT", Thread.CurrentThread.CurrentCulture.Name);
                Assert.Equal("it-IT", Thread.CurrentThread.CurrentUICulture.Name);
                Assert.True(Logged("Warn", "expected Session.UserConfiguration.Culture 'it-IT'"));
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = saved;
                Thread.CurrentThread.CurrentUICulture = savedUi;
            }
        }
    }
}
