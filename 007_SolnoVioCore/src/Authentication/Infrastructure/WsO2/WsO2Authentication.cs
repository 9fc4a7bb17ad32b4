using System;
using System.Configuration;
using System.IO;
using System.Security.Claims;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Threading.Tasks;
using Microsoft.Owin;
using Newtonsoft.Json.Linq;
using SolnoVio.Core.Authentication.Service;
using SolraDex.AlyCE.Shared;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.WsO2
{
    public class WsO2AuthenticationOptions
    {
        public WsO2AuthenticationOptions(WsO2AuthenticationServerProvider provider)
        {
            if (provider == null) throw new ArgumentNullException("provider");
            Provider = provider;
            AuthenticationType = "WsO2";
            TokenHeader = CServerConfig.Config.WsO2TokenHeader;
            Certificate = LoadCertificate(ConfigurationManager.AppSettings[CertificateSetting]);
        }

        /// <summary>The app setting naming the API manager's signing certificate file (DER or PEM; relative: the program folder).</summary>
        public const string CertificateSetting = "WsO2_Certificate";

        public WsO2AuthenticationServerProvider Provider { get; private set; }
        public string AuthenticationType { get; set; }
        public string TokenHeader { get; set; }
        public bool ValidateIssuer { get; set; }
        public string ValidIssuer { get; set; }

        /// <summary>Verifies the tokens' signatures; null (not set or not readable): every token is refused.</summary>
        public X509Certificate2 Certificate { get; set; }

        private static X509Certificate2 LoadCertificate(string file)
        {
            if (string.IsNullOrEmpty(file))
            {
                HostLog.Error("WsO2 JWT: no '" + CertificateSetting + "' setting, every token is refused");
                return null;
            }
            try
            {
                return new X509Certificate2(Path.IsPathRooted(file) ? file : Path.Combine(PathHelper.RootDir, file));
            }
            catch (Exception ex)
            {
                HostLog.Error("WsO2 JWT: cannot read the certificate '" + file + "', every token is refused", ex);
                return null;
            }
        }
    }

    /// <summary>Maps the end user named in the API manager's JWT to the local account of that name.</summary>
    public class WsO2AuthenticationServerProvider
    {
        public const string EndUserClaim = "http://wso2.org/claims/enduser";

        private readonly IAuthenticationService _authService;

        public WsO2AuthenticationServerProvider(IAuthenticationService authService)
        {
            if (authService == null) throw new ArgumentNullException("authService");
            _authService = authService;
        }

        public virtual ClaimsIdentity Authenticate(JObject payload, string authenticationType)
        {
            var endUser = (string)payload[EndUserClaim];
            if (string.IsNullOrEmpty(endUser)) return null;
            // The API manager adds the tenant domain: "user@carbon.super".
            var at = endUser.LastIndexOf('@');
            var identity = _authService.FindIdentity(at > 0 ? endUser.Substring(0, at) : endUser, null);
            return identity == null ? null : identity.ToClaimsIdentity(authenticationType);
        }
    }

    /// <summary>
    /// Reads the JWT that the API manager in front of the host adds to each call (X-JWT-Assertion):
    /// its RSA SHA-256 signature is verified with the API manager's certificate, then its issuer and
    /// expiry are checked.
    /// </summary>
    public class WsO2AuthenticationMiddleware : OwinMiddleware
    {
        private readonly WsO2AuthenticationOptions _options;

        public WsO2AuthenticationMiddleware(OwinMiddleware next, WsO2AuthenticationOptions options) : base(next)
        {
            if (options == null) throw new ArgumentNullException("options");
            _options = options;
        }

        public override Task Invoke(IOwinContext context)
        {
            var token = context.Request.Headers.Get(_options.TokenHeader);
            var payload = string.IsNullOrEmpty(token) || !IsSigned(token) ? null : ReadPayload(token);
            if (payload != null && IsValid(payload))
            {
                var identity = _options.Provider.Authenticate(payload, _options.AuthenticationType);
                if (identity != null) context.Request.User = new ClaimsPrincipal(identity);
            }
            return Next.Invoke(context);
        }

        private bool IsValid(JObject payload)
        {
            if (_options.ValidateIssuer && !string.Equals((string)payload["iss"], _options.ValidIssuer, StringComparison.Ordinal))
                return false;
            var exp = payload["exp"];
            if (exp != null && exp.Type == JTokenType.Integer)
            {
                var expires = DateTimeOffset.FromUnixTimeSeconds((long)exp);
                if (expires < DateTimeOffset.UtcNow) return false;
            }
            return true;
        }

        /// <summary>
        /// The header names RS256 (older API managers write it "SHA256withRSA") and the signature of
        /// "header.payload" verifies with the certificate's public key.
        /// </summary>
        private bool IsSigned(string token)
        {
            var parts = token.Split('.');
            if (parts.Length != 3 || _options.Certificate == null) return false;
            try
            {
                var alg = (string)JObject.Parse(Encoding.UTF8.GetString(FromBase64Url(parts[0])))["alg"];
                if (alg != "RS256" && alg != "SHA256withRSA") return false;
                using (var rsa = _options.Certificate.GetRSAPublicKey())
                {
                    return rsa != null && rsa.VerifyData(Encoding.ASCII.GetBytes(parts[0] + "." + parts[1]), FromBase64Url(parts[2]),
                        HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1);
                }
            }
            catch (Exception)
            {
                return false;
            }
        }

        private static byte[] FromBase64Url(string part)
        {
            var s = part.Replace('-', '+').Replace('_', '/');
            return Convert.FromBase64String(s + new string('=', (4 - s.Length % 4) % 4));
        }

        private static JObject ReadPayload(string token)
        {
            try
            {
                return JObject.Parse(Encoding.UTF8.GetString(FromBase64Url(token.Split('.')[1])));
            }
            catch (Exception)
            {
                return null;
            }
        }
    }
}
