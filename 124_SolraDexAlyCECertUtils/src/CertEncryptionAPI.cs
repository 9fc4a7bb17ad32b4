using System;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;

namespace SolraDex.AlyCE.CertUtils
{
    /// <summary>
    /// Represents all the operations and utility methods that allow a developper 
    /// to encrypt and decrypt any string using a X509 digital certificate.
    /// </summary>
    public static class CertEncryptionAPI
    {
        /// <summary>
        /// Encrypts the content of a piece of text file
        /// using the current certificate X509 RSA public key.
        /// </summary>
        /// <param name="valueToEncrypt">The content to encrypt (it can be a text file)</param>
        /// <returns>A B64-encoded value</returns>
        public static string Encrypt(X509Certificate2 cert, string valueToEncrypt)
        {
            // The cast requires an RSA certificate. Keys of other types throw an
            // InvalidCastException.
            return Encrypt((RSACryptoServiceProvider)cert.PublicKey.Key, valueToEncrypt);
        }

        /// <summary>
        /// Encrypts the content of a piece of text file
        /// using an existing RSA public key (XML serialized).
        /// </summary>
        /// <param name="publicKeyXml">The public key XML serialized.</param>
        /// <param name="valueToEncrypt">The content to encrypt (it can be a text file).</param>
        /// <returns>A B64-encoded value.</returns>
        public static string Encrypt(string publicKeyXml, string valueToEncrypt)
        {
            RSACryptoServiceProvider rsaEncryptor = new RSACryptoServiceProvider();
            // The XML must contain at least the Modulus and Exponent elements, otherwise
            // FromXmlString throws.
            rsaEncryptor.FromXmlString(publicKeyXml);
            return Encrypt(rsaEncryptor, valueToEncrypt);
        }

        /// <summary>
        /// Encrypts the content of a piece of text file. It uses a given X509 certificate file.
        /// </summary>
        /// <param name="fileName">The file name of X509 X.509 certificate file (with public key).</param>
        /// <param name="valueToEncrypt">The value to encrypt (it can be a text file).</param>
        /// <returns>The encrypted value.</returns>
        public static string EncryptFromCertificateFileName(string fileName, string valueToEncrypt)
        {
            X509Certificate2 cert = new X509Certificate2(fileName);
            return Encrypt(cert, valueToEncrypt);
        }

        /// <summary>
        /// Decrypts a B64 encoded value using the current certificate private key (RSA).
        /// </summary>
        /// <param name="valueToDecrypt">B64 encoded value.</param>
        /// <returns>The decrypted value.</returns>
        public static string Decrypt(X509Certificate2 cert, string valueToDecrypt)
        {
            if (!cert.HasPrivateKey)
            {
                // The message repeats the value passed in, so the ciphertext ends up in any log
                // that records this exception.
                throw new Exception(String.Format("Il certificato {0} (thumbprint: {1}) non ha la chiave privata. Non è possibile decriptare il valore di {2}"
                    , cert.Subject, cert.Thumbprint, valueToDecrypt));
            }

            // The cast works only when the private key is held by the classic CSP provider. A
            // CNG-stored key makes it throw an InvalidCastException.
            return Decrypt((RSACryptoServiceProvider)cert.PrivateKey, valueToDecrypt);
        }

        /// <summary>
        /// Decrypts a B64 encoded value using a given RSA exported private key (XML serialized).
        /// </summary>
        /// <param name="privateKeyXml">Private key exported as XML string.</param>
        /// <param name="valueToDecrypt">B64 encoded value.</param>
        /// <returns>The decrypted value.</returns>
        public static string Decrypt(string privateKeyXml, string valueToDecrypt)
        {
            RSACryptoServiceProvider rsaEncryptor = new RSACryptoServiceProvider();
            // The XML must include the private parameters, as produced by ToXmlString(true). A
            // public-only key loads here, but Decrypt then fails.
            rsaEncryptor.FromXmlString(privateKeyXml);
            return Decrypt(rsaEncryptor, valueToDecrypt);
        }

        /// <summary>
        /// Gets a X509 Certificate 2 Object RSA public key in XML format.
        /// </summary>
        /// <returns>The public key which can be found in the current cert.</returns>
        public static string GetPublicKeyXmlString(X509Certificate2 cert)
        {
            // Passing false exports only the Modulus and Exponent, which is the form the XML
            // overload of Encrypt expects.
            return cert.PublicKey.Key.ToXmlString(false);
        }

        /// <summary>
        /// Gets a X509 Certificate 2 Object value (serialized cert object as byte array)
        /// and encode it using 64-bit notation.
        /// </summary>
        /// <returns>The B64 encoded value.</returns>
        public static string GetEncodedValue(X509Certificate2 cert)
        {
            byte[] bytesCerData = cert.Export(X509ContentType.Cert);
            X509Certificate2Collection collection = new X509Certificate2Collection();
            collection.Import(bytesCerData);

            // The certificate is exported in DER form and imported again, so only the public
            // certificate, without any private key, is serialized and then encoded as Base64.
            return Convert.ToBase64String(collection[0].Export(X509ContentType.SerializedCert));
        }

        #region private methods
        private static string Encrypt(RSACryptoServiceProvider rsaEncryptor, string valueToEncrypt)
        {
            // OAEP padding (the true flag) limits one call to a short input: key bytes minus 42,
            // so a 2048-bit key takes at most 214 UTF-8 bytes. Longer text throws a
            // CryptographicException, and non-ASCII characters count as several bytes.
            return Convert.ToBase64String(
                rsaEncryptor.Encrypt(Encoding.UTF8.GetBytes(valueToEncrypt), true));
        }

        private static string Decrypt(RSACryptoServiceProvider rsaEncryptor, string valueToDecrypt)
        {
            // The padding flag must match the one used in Encrypt, or decryption fails. Input that
            // is not valid Base64 throws a FormatException before RSA runs.
            byte[] contentInBytes = rsaEncryptor.Decrypt(
                Convert.FromBase64String(valueToDecrypt), true);
            return Encoding.UTF8.GetString(contentInBytes);
        }
        #endregion
    }
}
