using System;
using System.Reflection;
using Solradex.LU;
using Solradex.LUPrivate;
using Xunit;

namespace Gdpr.Tests
{
    // 169 Solradex.LUPrivate: what its code computes for the date it runs on (today), and nothing else.
    public class PrivateToolsTests
    {
        [Fact]
        public void UnlockToken_IsTheCodeOfTheDay_EncryptedWithTheDayKey()
        {
            var utility = new UtilityPrivate();
            string day, token;
            byte[] key;
            do
            {
                // made again when midnight passes in between, so that token and key are of one day
                day = string.Format("{0:yyyyMMdd}", DateTime.Today);
                token = utility.CreateUnlockToken("A1B2C3");
                // the day key as the tool itself makes it
                key = (byte[])typeof(UtilityPrivate).GetMethod("MakeUnlockKey", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(utility, null);
            } while (day != string.Format("{0:yyyyMMdd}", DateTime.Today));

            Assert.Equal(32, key.Length);
            var aes = new AESEncryption { ModeCBC = false };
            Assert.Equal("tS" + day + "A1B2C3", aes.Decrypt(token, key));
        }

        [Fact]
        public void UnlockToken_EmptyCode_GivesNoToken()
        {
            Assert.Equal("", new UtilityPrivate().CreateUnlockToken(""));
            Assert.Equal("", new UtilityPrivate().CreateUnlockToken(null));
        }

        [Fact]
        public void AesKeyFromBiosUuid_IsTheKeyTheProductDerivesFromTheSameUuid()
        {
            string uuid = "4C4C4544004D3510804BB4C04F563432";
            Assert.Equal(new AESEncryption().GenerateKey(uuid), new AESEncryptionPrivate().GenerateKey(uuid));
            Assert.Equal(new AESEncryption().GenerateKey("SHORT1"), new AESEncryptionPrivate().GenerateKey("SHORT1"));
        }

        [Fact]
        public void RsaKeyPair_OnlyForTheTwoSizes_AndUsableByTheProduct()
        {
            string priv, pub;
            new RSAEncryptionPrivate().GenerateKeyPair(2048, out priv, out pub);
            Assert.Equal("", priv);
            Assert.Equal("", pub);

            new RSAEncryptionPrivate().GenerateKeyPair(1024, out priv, out pub);
            var rsa = new RSAEncryption();
            Assert.Equal("attivazione", rsa.Decrypt(rsa.Encrypt("attivazione", pub), priv));
        }
    }
}
