using System;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using SolraDex.AlyCE.CertUtils;
using SolraDex.AlyCE.UI.Shared.Messages;
using Xunit;

namespace Foundation.Tests
{
    public class CertUtilsTests
    {
        [Fact]
        public void EncryptWithPublicKeyXmlDecryptsWithPrivateKeyXml()
        {
            using (var rsa = new RSACryptoServiceProvider(2048))
            {
                string cipher = CertEncryptionAPI.Encrypt(rsa.ToXmlString(false), "Server=db;Password=sécret");
                Assert.NotEqual("Server=db;Password=sécret", cipher);
                Assert.Equal("Server=db;Password=sécret", CertEncryptionAPI.Decrypt(rsa.ToXmlString(true), cipher));
            }
        }

        [Fact]
        public void PublicOnlyKeyCannotDecrypt()
        {
            using (var rsa = new RSACryptoServiceProvider(1024))
            {
                string cipher = CertEncryptionAPI.Encrypt(rsa.ToXmlString(false), "x");
                Assert.ThrowsAny<CryptographicException>(() => CertEncryptionAPI.Decrypt(rsa.ToXmlString(false), cipher));
            }
        }
    }

    public class IndicatorsTests
    {
        [Fact]
        public void EveryListNamesItselfAndDefaultsToOneOfItsValues()
        {
            var lists = typeof(SolraDex.Alyante.Indicators.RangeName).Assembly.GetTypes()
                .Where(t => t.GetMethod("GetName", BindingFlags.Public | BindingFlags.Static) != null).ToList();
            Assert.True(lists.Count > 50);
            foreach (var t in lists)
            {
                Assert.Equal(t.Name, t.GetMethod("GetName").Invoke(null, null));
                object def = t.GetMethod("GetDefault").Invoke(null, null);
                var values = t.GetFields(BindingFlags.Public | BindingFlags.Static).Where(f => f.IsLiteral).Select(f => f.GetValue(null));
                Assert.Contains(def, values);
            }
        }
    }

    public class ProteoMessageTests
    {
        [Fact]
        public void PartsAreAddedOnceAndRemoved()
        {
            var msg = new ProteoMessage(ProteoMessageType.Request, ProteoMessageDirection.DeviceToProteo, "c1", Guid.NewGuid());
            msg.AddPart("form", 42);
            Assert.True(msg.ContainsPart("form"));
            Assert.Throws<ArgumentException>(() => msg.AddPart("form", 1));
            msg.RemovePart("form");
            msg.RemovePart("form");
            Assert.False(msg.ContainsPart("form"));
            Assert.NotEqual(msg, new ProteoMessage());
            Assert.Equal(msg, new ProteoMessage { Id = msg.Id });
        }
    }
}
