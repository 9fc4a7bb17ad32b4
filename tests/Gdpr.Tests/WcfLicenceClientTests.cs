using System;
using System.Configuration;
using Solradex.WcfLClient;
using Solradex.WcfLSLib;
using Xunit;

namespace Gdpr.Tests
{
    // 171 Solradex.WcfLClient against the licence server stand-in on 127.0.0.1, which always refuses.
    public class WcfLicenceClientTests : IDisposable
    {
        private readonly LicenceServerHost _server;
        private readonly string _address;

        public WcfLicenceClientTests()
        {
            var discovery = new Uri(ConfigurationManager.AppSettings["LicenceDiscoveryAddress"]);
            int port = LocalServer.FreeTcpPort();
            _server = new LicenceServerHost(port, discovery.Port);
            _address = "127.0.0.1:" + port;
        }

        public void Dispose()
        {
            _server.Dispose();
        }

        private static SenderIdInfo Sender()
        {
            return new SenderIdInfo { ProductId = "P1", ProductPwd = "pwd", AppInstanceUId = Guid.NewGuid().ToString(), AppCurrentUserName = "mario", CustomerName = "ACME", CustomerVatCode = "01234567890" };
        }

        [Fact]
        public void OnLineValidation_ThroughTheServer_IsRefused()
        {
            OnLineResponse rv = new OnLineValidator().Validate(Sender(), "<licence/>", _address);

            Assert.False(rv.HasComunicationException(), rv.ComunicationException);
            Assert.Contains("LICENCE_REFUSED", rv.xmlError);
            Assert.Null(rv.XmlOut);
            Assert.Equal(Solradex.WcfLClient.SignatureStatus.Unknow, rv.TermSignStatus);
        }

        [Fact]
        public void OffLineValidation_ThroughTheServer_IsRefused()
        {
            OffLineResponse server = new Solradex.WcfLClient.OffLineValidator().ValidateLicence("<portal/>", _address);

            Assert.False(server.HasComunicationException(), server.ComunicationException);
            Assert.Contains("LICENCE_REFUSED", server.xmlError);
            Assert.Null(server.XmlOut);
        }

        [Fact]
        public void Ping_ReportsAnUnreachableServer()
        {
            var test = new ServiceConnectionTest();
            Assert.False(test.Ping("127.0.0.1:" + LocalServer.FreeTcpPort()));
            Assert.NotEqual("", test.ConnectionError);
        }

        [Fact]
        public void Validation_WithUnreachableServer_ReportsTheCommunicationError()
        {
            OnLineResponse rv = new OnLineValidator().Validate(Sender(), "<licence/>", "127.0.0.1:" + LocalServer.FreeTcpPort());

            Assert.True(rv.HasComunicationException());
            Assert.Equal(Solradex.WcfLClient.SignatureStatus.Unknow, rv.TermSignStatus);
            Assert.Null(rv.xmlError);
        }

        [Fact]
        public void Discovery_ProbesTheSettingAddressForTheLicenceService()
        {
            DiscoveryResponse rv = new LicenceServiceDiscovery().Discover(1, TimeSpan.FromSeconds(3));

            // the probe for the licence service contract reached the stand-in at the setting's address
            Assert.True(_server.ProbesReceived > 0);
            if (Type.GetType("Mono.Runtime") != null)
            {
                // Mono's discovery client reads no answer (README): the search ends in its time-out, reported
                Assert.Equal(0, rv.EndpointsCount);
                Assert.Contains("could not receive Find operation response", rv.ComunicationException);
                return;
            }
            Assert.False(rv.HasComunicationException(), rv.ComunicationException);
            Assert.Equal(1, rv.EndpointsCount);
            Assert.Equal("127.0.0.1", rv.Endpoints[0].Host);
            Assert.Equal(_server.ServiceAddress.Port, rv.Endpoints[0].Port);
            Assert.Equal(Environment.MachineName, rv.CurrentMachineName);
        }
    }
}
