using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml.Linq;
using Newtonsoft.Json.Linq;
using Xunit;

namespace Web.Tests
{
    /// <summary>
    /// authJwtEnabled: the API manager's X-JWT-Assertion token opens the API as its end user only when
    /// its signature verifies with the certificate named by WsO2_Certificate.
    /// </summary>
    public class JwtTests : IDisposable
    {
        private readonly SolnoVioHost _host = new SolnoVioHost();

        public JwtTests()
        {
            var ini = Path.Combine(_host.Folder, "SolnoVio.ini.test");
            var settings = JObject.Parse(File.ReadAllText(ini));
            settings["authJwtEnabled"] = true;
            File.WriteAllText(ini, settings.ToString());
            var file = Path.Combine(_host.Folder, "SolnoVio.exe.config");
            var config = XDocument.Load(file);
            config.Descendants("add").Single(a => (string)a.Attribute("key") == "WsO2_Certificate").SetAttributeValue("value", Path.Combine("Jwt", "test-gateway.cer"));
            config.Save(file);
            _host.Start();
        }

        public void Dispose()
        {
            _host.Dispose();
        }

        private static string Base64Url(byte[] data)
        {
            return Convert.ToBase64String(data).TrimEnd('=').Replace('+', '-').Replace('/', '_');
        }

        private static string Token(string alg, RSA key)
        {
            var header = Base64Url(Encoding.UTF8.GetBytes(new JObject { ["typ"] = "JWT", ["alg"] = alg }.ToString()));
            var payload = Base64Url(Encoding.UTF8.GetBytes(new JObject
            {
                ["iss"] = "wso2.org/products/am",
                ["exp"] = DateTimeOffset.UtcNow.AddMinutes(10).ToUnixTimeSeconds(),
                ["http://wso2.org/claims/enduser"] = "webapiadmin@carbon.super"
            }.ToString()));
            var signature = key == null ? string.Empty
                : Base64Url(key.SignData(Encoding.ASCII.GetBytes(header + "." + payload), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1));
            return header + "." + payload + "." + signature;
        }

        private HttpStatusCode Get(string path, string token)
        {
            var request = new HttpRequestMessage(HttpMethod.Get, _host.BaseUrl + path);
            request.Headers.Add("X-JWT-Assertion", token);
            return _host.Client.SendAsync(request).Result.StatusCode;
        }

        [Fact]
        public void Token_signed_by_the_gateway_passes_unsigned_or_other_key_tokens_are_refused()
        {
            var gateway = new X509Certificate2(Path.Combine(_host.Folder, "Jwt", "test-gateway.pfx"), "test").GetRSAPrivateKey();
            Assert.Equal(HttpStatusCode.OK, Get("/api/auth/users", Token("RS256", gateway)));
            Assert.Equal(HttpStatusCode.OK, Get("/api/nancy/admin/getconfig", Token("RS256", gateway)));

            using (var other = new RSACryptoServiceProvider(2048))
            {
                foreach (var token in new[] { Token("none", null), Token("RS256", other), Token("none", gateway) })
                {
                    Assert.Equal(HttpStatusCode.Unauthorized, Get("/api/auth/users", token));
                    // Served to no one: the admin route answers as to an anonymous caller.
                    Assert.Equal(HttpStatusCode.Forbidden, Get("/api/nancy/admin/getconfig", token));
                }
            }
        }
    }
}
