// Stand-in for Katana's authentication tickets and their protected string form (packages
// Microsoft.Owin.Security / Microsoft.Owin.Security.OAuth). A ticket is serialized, encrypted with
// AES and signed with HMAC-SHA256 under keys made once per process, so tokens stay valid while the
// host runs.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Claims;
using System.Security.Cryptography;
using System.Text;
using System.Threading.Tasks;

namespace Microsoft.Owin.Security
{
    public class AuthenticationProperties
    {
        private const string IssuedKey = ".issued";
        private const string ExpiresKey = ".expires";

        public AuthenticationProperties() : this(null)
        {
        }

        public AuthenticationProperties(IDictionary<string, string> dictionary)
        {
            Dictionary = dictionary != null
                ? new Dictionary<string, string>(dictionary, StringComparer.Ordinal)
                : new Dictionary<string, string>(StringComparer.Ordinal);
        }

        public IDictionary<string, string> Dictionary { get; private set; }

        public DateTimeOffset? IssuedUtc
        {
            get { return GetDate(IssuedKey); }
            set { SetDate(IssuedKey, value); }
        }

        public DateTimeOffset? ExpiresUtc
        {
            get { return GetDate(ExpiresKey); }
            set { SetDate(ExpiresKey, value); }
        }

        private DateTimeOffset? GetDate(string key)
        {
            string text;
            DateTimeOffset value;
            return Dictionary.TryGetValue(key, out text) &&
                   DateTimeOffset.TryParseExact(text, "r", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.RoundtripKind, out value)
                ? value : (DateTimeOffset?)null;
        }

        private void SetDate(string key, DateTimeOffset? value)
        {
            if (value.HasValue) Dictionary[key] = value.Value.ToString("r", System.Globalization.CultureInfo.InvariantCulture);
            else Dictionary.Remove(key);
        }
    }

    public class AuthenticationTicket
    {
        public AuthenticationTicket(ClaimsIdentity identity, AuthenticationProperties properties)
        {
            Identity = identity;
            Properties = properties ?? new AuthenticationProperties();
        }

        public ClaimsIdentity Identity { get; private set; }

        public AuthenticationProperties Properties { get; private set; }
    }

    public interface ISecureDataFormat<TData>
    {
        string Protect(TData data);
        TData Unprotect(string protectedText);
    }

    /// <summary>The default protected form of tickets used by the token endpoint and bearer checks.</summary>
    public class TicketDataFormat : ISecureDataFormat<AuthenticationTicket>
    {
        private static readonly byte[] EncryptionKey = RandomBytes(32);
        private static readonly byte[] SigningKey = RandomBytes(32);

        private static byte[] RandomBytes(int count)
        {
            var bytes = new byte[count];
            using (var rng = RandomNumberGenerator.Create()) rng.GetBytes(bytes);
            return bytes;
        }

        public string Protect(AuthenticationTicket data)
        {
            if (data == null) throw new ArgumentNullException("data");
            byte[] plain = Serialize(data);
            using (var aes = Aes.Create())
            {
                aes.Key = EncryptionKey;
                aes.GenerateIV();
                byte[] cipher;
                using (var encryptor = aes.CreateEncryptor())
                    cipher = encryptor.TransformFinalBlock(plain, 0, plain.Length);
                var payload = aes.IV.Concat(cipher).ToArray();
                byte[] mac;
                using (var hmac = new HMACSHA256(SigningKey)) mac = hmac.ComputeHash(payload);
                return Base64UrlEncode(payload.Concat(mac).ToArray());
            }
        }

        /// <summary>Null for a token that is malformed, was altered or was made by another process.</summary>
        public AuthenticationTicket Unprotect(string protectedText)
        {
            try
            {
                var bytes = Base64UrlDecode(protectedText);
                if (bytes.Length < 16 + 32) return null;
                var payload = bytes.Take(bytes.Length - 32).ToArray();
                var mac = bytes.Skip(bytes.Length - 32).ToArray();
                byte[] expected;
                using (var hmac = new HMACSHA256(SigningKey)) expected = hmac.ComputeHash(payload);
                int diff = 0;
                for (int i = 0; i < 32; i++) diff |= mac[i] ^ expected[i];
                if (diff != 0) return null;
                using (var aes = Aes.Create())
                {
                    aes.Key = EncryptionKey;
                    aes.IV = payload.Take(16).ToArray();
                    using (var decryptor = aes.CreateDecryptor())
                        return Deserialize(decryptor.TransformFinalBlock(payload, 16, payload.Length - 16));
                }
            }
            catch (Exception)
            {
                return null;
            }
        }

        internal static byte[] Serialize(AuthenticationTicket ticket)
        {
            using (var stream = new MemoryStream())
            {
                using (var writer = new BinaryWriter(stream, Encoding.UTF8))
                {
                    var identity = ticket.Identity;
                    writer.Write(1);
                    writer.Write(identity.AuthenticationType ?? string.Empty);
                    writer.Write(identity.NameClaimType);
                    writer.Write(identity.RoleClaimType);
                    var claims = identity.Claims.ToList();
                    writer.Write(claims.Count);
                    foreach (var claim in claims)
                    {
                        writer.Write(claim.Type);
                        writer.Write(claim.Value);
                        writer.Write(claim.ValueType);
                        writer.Write(claim.Issuer);
                    }
                    writer.Write(ticket.Properties.Dictionary.Count);
                    foreach (var property in ticket.Properties.Dictionary)
                    {
                        writer.Write(property.Key);
                        writer.Write(property.Value ?? string.Empty);
                    }
                }
                return stream.ToArray();
            }
        }

        internal static AuthenticationTicket Deserialize(byte[] data)
        {
            using (var reader = new BinaryReader(new MemoryStream(data), Encoding.UTF8))
            {
                if (reader.ReadInt32() != 1) return null;
                var authenticationType = reader.ReadString();
                var nameClaimType = reader.ReadString();
                var roleClaimType = reader.ReadString();
                var claims = new List<Claim>();
                int count = reader.ReadInt32();
                for (int i = 0; i < count; i++)
                {
                    var type = reader.ReadString();
                    var value = reader.ReadString();
                    var valueType = reader.ReadString();
                    var issuer = reader.ReadString();
                    claims.Add(new Claim(type, value, valueType, issuer));
                }
                var properties = new Dictionary<string, string>(StringComparer.Ordinal);
                count = reader.ReadInt32();
                for (int i = 0; i < count; i++)
                    properties[reader.ReadString()] = reader.ReadString();
                var identity = new ClaimsIdentity(claims, authenticationType.Length == 0 ? null : authenticationType, nameClaimType, roleClaimType);
                return new AuthenticationTicket(identity, new AuthenticationProperties(properties));
            }
        }

        private static string Base64UrlEncode(byte[] bytes)
        {
            return Convert.ToBase64String(bytes).TrimEnd('=').Replace('+', '-').Replace('/', '_');
        }

        private static byte[] Base64UrlDecode(string text)
        {
            var s = text.Replace('-', '+').Replace('_', '/');
            s += new string('=', (4 - s.Length % 4) % 4);
            return Convert.FromBase64String(s);
        }
    }
}

namespace Microsoft.Owin.Security.Infrastructure
{
    /// <summary>Makes and reads the tokens that stand for tickets, e.g. refresh tokens.</summary>
    public interface IAuthenticationTokenProvider
    {
        Task CreateAsync(AuthenticationTokenCreateContext context);
        Task ReceiveAsync(AuthenticationTokenReceiveContext context);
    }

    public class AuthenticationTokenCreateContext
    {
        private readonly ISecureDataFormat<AuthenticationTicket> _format;

        public AuthenticationTokenCreateContext(IOwinContext context, ISecureDataFormat<AuthenticationTicket> format, AuthenticationTicket ticket)
        {
            OwinContext = context;
            _format = format;
            Ticket = ticket;
        }

        public IOwinContext OwinContext { get; private set; }
        public AuthenticationTicket Ticket { get; private set; }
        public string Token { get; private set; }

        public string SerializeTicket()
        {
            return _format.Protect(Ticket);
        }

        public void SetToken(string tokenValue)
        {
            if (tokenValue == null) throw new ArgumentNullException("tokenValue");
            Token = tokenValue;
        }
    }

    public class AuthenticationTokenReceiveContext
    {
        private readonly ISecureDataFormat<AuthenticationTicket> _format;

        public AuthenticationTokenReceiveContext(IOwinContext context, ISecureDataFormat<AuthenticationTicket> format, string token)
        {
            OwinContext = context;
            _format = format;
            Token = token;
        }

        public IOwinContext OwinContext { get; private set; }
        public string Token { get; private set; }
        public AuthenticationTicket Ticket { get; private set; }

        public void DeserializeTicket(string protectedData)
        {
            Ticket = _format.Unprotect(protectedData);
        }

        public void SetTicket(AuthenticationTicket ticket)
        {
            if (ticket == null) throw new ArgumentNullException("ticket");
            Ticket = ticket;
        }
    }
}
