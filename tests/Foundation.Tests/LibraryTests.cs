using System;
using System.Security.Cryptography;
using SolraDex.AlyCE.CertUtils;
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
}
