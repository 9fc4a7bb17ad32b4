using System;
using System.IO;
using System.Text;
using Solradex.LU;
using Xunit;

namespace Gdpr.Tests
{
    // 168 Solradex.LU: contract receipt PDF, machine data (WMI is Windows-only: what the environment gives is read),
    // AES and RSA as the licence scheme uses them.
    public class LicenceUtilitiesTests
    {
        [Fact]
        public void ContractReceipt_IsAPdfInBase64_AndIsWrittenToTheFile()
        {
            var receipt = new PDFContractReceipt();
            string base64 = receipt.GetEndUserContractReceipt(new DateTime(2024, 3, 5, 10, 30, 0), "Mario Rossi S.r.l.", true);

            Assert.False(string.IsNullOrEmpty(base64));
            byte[] pdf = Convert.FromBase64String(base64);
            Assert.StartsWith("%PDF-", Encoding.ASCII.GetString(pdf, 0, 5));
            Assert.Contains("%%EOF", Encoding.ASCII.GetString(pdf, pdf.Length - 8, 8));
            Assert.Contains("/Type/Page", Encoding.ASCII.GetString(pdf));

            var path = Path.Combine(Path.GetTempPath(), "receipt-" + Guid.NewGuid() + ".pdf");
            try
            {
                receipt.WritePDFFile(base64, path);
                Assert.Equal(pdf, File.ReadAllBytes(path));
            }
            finally
            {
                File.Delete(path);
            }
        }

        [Fact]
        public void ContractReceipt_EmptyContent_WritesNoFile()
        {
            var path = Path.Combine(Path.GetTempPath(), "receipt-" + Guid.NewGuid() + ".pdf");
            new PDFContractReceipt().WritePDFFile("", path);
            Assert.False(File.Exists(path));
        }

        [Fact]
        public void ContractReceipt_WriteToAMissingFolder_Throws()
        {
            var receipt = new PDFContractReceipt();
            string base64 = receipt.GetEndUserContractReceipt(new DateTime(2024, 3, 5, 10, 30, 0), "Mario Rossi S.r.l.", false);
            var path = Path.Combine(Path.GetTempPath(), "no-folder-" + Guid.NewGuid(), "receipt.pdf");

            Assert.ThrowsAny<IOException>(() => receipt.WritePDFFile(base64, path));
        }

        [Fact]
        public void PCInfo_ReadsComputerAndUserAndTellsConsoleFromRemoteSession()
        {
            var info = new PCInfo();
            Assert.Equal(Environment.MachineName, info.GetComputerName());
            Assert.Equal(Environment.UserName, info.GetUserName());

            string oldSession = Environment.GetEnvironmentVariable("SESSIONNAME"), oldClient = Environment.GetEnvironmentVariable("CLIENTNAME");
            try
            {
                Environment.SetEnvironmentVariable("SESSIONNAME", null);
                string session, client;
                Assert.True(info.GetSessionInfos(out session, out client));
                Assert.Equal("Console", session);

                Environment.SetEnvironmentVariable("SESSIONNAME", "RDP-Tcp#3");
                Environment.SetEnvironmentVariable("CLIENTNAME", "THIN-07");
                Assert.False(info.GetSessionInfos(out session, out client));
                Assert.Equal("THIN-07", client);
            }
            finally
            {
                Environment.SetEnvironmentVariable("SESSIONNAME", oldSession);
                Environment.SetEnvironmentVariable("CLIENTNAME", oldClient);
            }
        }

        [Fact]
        public void Aes_RoundTripsInBothModes_WithAKeyFromAPassphrase()
        {
            var aes = new AESEncryption();
            string key = aes.GenerateKey("ABCDEF0123");
            Assert.Equal(32, Convert.FromBase64String(key).Length);

            string cbc = aes.Encrypt("licenza àè 2024", key);
            Assert.Equal("licenza àè 2024", aes.Decrypt(cbc, key));

            aes.ModeCBC = false;
            Assert.Equal("licenza àè 2024", aes.Decrypt(aes.Encrypt("licenza àè 2024", key), key));
        }

        [Fact]
        public void Aes_KeyOfWrongLength_GivesEmptyText()
        {
            var aes = new AESEncryption();
            Assert.Equal("", aes.Encrypt("x", new byte[16]));
            Assert.Equal("", aes.GenerateKey(""));
        }

        [Fact]
        public void Rsa_EncryptsLongTextInBlocks_AndDecryptsWithThePrivateKey()
        {
            var rsa = new RSAEncryption();
            string priv, pub;
            rsa.GenerateKeyPair(out priv, out pub);
            string text = new string('x', 150) + " fine";   // longer than one 1024-bit block (86 bytes)

            string cipher = rsa.Encrypt(text, pub);
            Assert.Equal(2 * 128, Convert.FromBase64String(cipher).Length);
            Assert.Equal(text, rsa.Decrypt(cipher, priv));
        }

        [Fact]
        public void Rsa_DecryptWithAnotherKey_Throws()
        {
            var rsa = new RSAEncryption();
            string priv1, pub1, priv2, pub2;
            rsa.GenerateKeyPair(out priv1, out pub1);
            rsa.GenerateKeyPair(out priv2, out pub2);
            Assert.Throws<Exception>(() => rsa.Decrypt(rsa.Encrypt("segreto", pub1), priv2));
        }
    }
}
