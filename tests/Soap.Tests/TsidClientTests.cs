using System;
using System.ServiceModel;
using SolraDex.Alyante.TSIDclient;
using TSSProdEnterpriseBusRef = SolraDex.Alyante.TSIDclient.TSSProdEnterpriseBusRef;
using Xunit;

namespace Soap.Tests
{
    public class TsidClientTests
    {
        /// <summary>The bus messages are AES-encrypted with the product's key, which the sources carry only as a
        /// redacted placeholder: the send stops in the encryption, wrapped in the sender's error, before any call.</summary>
        [Fact]
        public void BusSend_WithTheRedactedKey_FailsBeforeTheCall()
        {
            var bus = new TsBusService();
            using (var host = new SoapHost(bus, typeof(TSSProdEnterpriseBusRef.ITsInterface), new BasicHttpBinding()))
            {
                Singleton<Env>.Instance.Configuration.ProductionBusAddress = host.Address;
                var head = new VerifyStatusMsgHeadBuilder();
                head.SetMessage("user@example.it", "APP");
                var ex = Assert.Throws<GenericTsBusSenderExc>(() =>
                    TsBusMessageSender<VerifyStatusBody, VerifyStatusOutcome>.Send(head.Head, new VerifyStatusBody(), "pwd"));
                Assert.IsAssignableFrom<System.Security.Cryptography.CryptographicException>(ex.InnerException);
                Assert.Equal(0, bus.Calls);
            }
        }

        /// <summary>The bus addresses come from the library's own SolraDexAlyanteTSIDclient.dll.config (copied beside it by
        /// the build), not from the remote hosts that are the defaults.</summary>
        [Fact]
        public void BusAddresses_AreReadFromTheLibrarysDllConfig()
        {
            var configuration = new WcfSLibConfiguration();
            Assert.Equal("http://127.0.0.1:8084/TsInterface.svc", configuration.ProductionBusAddress);
            Assert.Equal("http://127.0.0.1:8084/TsInterface.svc", configuration.StageBusAddress);
        }

        [Fact]
        public void VerifyStatus_WithoutTheLicenceDatabase_ReturnsNothing()
        {
            var client = new TSIDclient();
            Assert.Null(client.VerifyStatus("user@example.it", "U1", "tok", "Data Source=127.0.0.1,1;Initial Catalog=x;User ID=u;Password=p;Connect Timeout=3"));
        }
    }
}
