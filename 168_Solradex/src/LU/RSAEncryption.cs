/*
 * Encrypts and decrypts text with RSA using OAEP padding, splitting the input into chunks that
 * each fit one RSA block, and exports key pairs as Base64 CSP blobs. The KeySize property sets the
 * key length in bits for both the block arithmetic and the provider, so it must be the same for
 * GenerateKeyPair, Encrypt and Decrypt and must match the imported key. Encrypt takes the public
 * blob and Decrypt the private one. Each encrypted block is byte-reversed in Encrypt and reversed
 * back in Decrypt, so the two methods must be used together.
 */
using System;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Text;
using System.Collections;

namespace Solradex.LU
{
    [ComVisible(true),
    Guid("0744C2C8-77E9-42E8-BDB2-4C5992AEA525"),
    ProgId("Solradex.LU_RSAEncryption"),
    ClassInterface(ClassInterfaceType.None)]
    public class RSAEncryption : IRSAEncryption
    {
        /// <summary>
        /// Holds the key size as an enum whose integer value is used as bits; it defaults to
        /// Size1024.
        /// </summary>
        private RSAKeySize dwKeySize = RSAKeySize.Size1024;

        public RSAKeySize KeySize
        {
            get { return this.dwKeySize; }
            set { this.dwKeySize = value; }
        }

        public string Encrypt(string inputString, byte[] keyPublicBytes)
        {
            StringBuilder result = new StringBuilder();

            using (RSACryptoServiceProvider rsaCryptoService = new RSACryptoServiceProvider((int)this.dwKeySize))
            {
                try
                {
                    int byteKeySize = ((int)this.dwKeySize) / 8;

                    rsaCryptoService.ImportCspBlob(keyPublicBytes);

                    // Per riuscire a decriptare per bene la stringa self-decrypting, il obbera da criptare deve essere in UTF8.
                    byte[] inputBytes = Encoding.UTF8.GetBytes(inputString);

                    // With OAEP padding (the true argument to Encrypt), each block can carry the
                    // block size minus 42 bytes; for a 1024-bit key that is 128 - 42 = 86 bytes
                    // per chunk.
                    int keyLength = byteKeySize - 42;
                    int inputLength = inputBytes.Length;
                    // The loop always runs totalBytes + 1 times and writes one full block each
                    // time: 200 input bytes give chunks of 86, 86 and 28 and 3 × 128 = 384 output
                    // bytes, while 172 bytes give 86, 86 and an empty final chunk that is still
                    // encrypted.
                    int totalBytes = inputLength / keyLength;
                    byte[] encrypedBuffer = new byte[(totalBytes + 1) * byteKeySize];

                    for (int i = 0; i <= totalBytes; i++)
                    {
                        int bufferLength = ((inputLength - keyLength * i) > keyLength) ? keyLength : inputLength - keyLength * i;
                        byte[] buffer = new byte[bufferLength];

                        Buffer.BlockCopy(inputBytes, (keyLength * i), buffer, 0, buffer.Length);

                        // Eseguo la criptazione
                        byte[] encripteString = rsaCryptoService.Encrypt(buffer, true);

                        // Devo invertire i byte dell'array crittografato, dal momento che il risultato ottenuto dalla
                        // funzione di criptazione è riportato con ordinamento di byte big-endian
                        Array.Reverse(encripteString);

                        // Each block lands at its own fixed offset of i times the block size, so
                        // Decrypt can slice the blocks apart without any length prefix.
                        Buffer.BlockCopy(encripteString, 0, encrypedBuffer, i * byteKeySize, encripteString.Length);
                    }

                    result.Append(Convert.ToBase64String(encrypedBuffer));          
                }
                catch (Exception exc)
                {
                    throw new Exception("Impossibile criptare il obbera. Codice di errore: " + exc.Message);
                }
            }

            return result.ToString();
        }

        public string Encrypt(string inputString, string keyPublicBase64)
        {
            byte[] keyPublicBytes = Convert.FromBase64String(keyPublicBase64);

            return Encrypt(inputString, keyPublicBytes);
        }

        public string Decrypt(string inputStringBase64, byte[] keyPrivateBytes)
        {
            string result = string.Empty;

            using (RSACryptoServiceProvider rsaCryptoService = new RSACryptoServiceProvider((int)this.dwKeySize))
            {
                try
                {
                    int byteKeySize = ((int)this.dwKeySize) / 8;

                    rsaCryptoService.ImportCspBlob(keyPrivateBytes);

                    ArrayList oList = new ArrayList();
                    byte[] arrayToDecrypt = Convert.FromBase64String(inputStringBase64);
                    // The input is sliced into whole blocks of the configured size; bytes past the
                    // last whole block are ignored.
                    int totalBytes = arrayToDecrypt.Length / byteKeySize;

                    for (int i = 0; i < totalBytes; i++)
                    {
                        byte[] buffer = new byte[byteKeySize];

                        Buffer.BlockCopy(arrayToDecrypt, i * byteKeySize, buffer, 0, byteKeySize);

                        // Devo invertire i byte dell'array crittografato, dal momento che il risultato ottenuto dalla
                        // funzione di criptazione è riportato con ordinamento di byte big-endian
                        Array.Reverse(buffer);

                        byte[] decrypted = rsaCryptoService.Decrypt(buffer, true);
                        // Decrypted chunks are appended in order, and an empty final chunk from
                        // Encrypt adds no bytes, so the concatenation is the original UTF-8 text.
                        oList.AddRange(decrypted);
                    }

                    result = Encoding.UTF8.GetString(oList.ToArray(Type.GetType("System.Byte")) as byte[]);
                }
                catch (Exception exc)
                {
                    throw new Exception("Impossibile decriptare il obbera. Codice di errore: " + exc.Message);
                }
            }

            return result;
        }

        public string Decrypt(string inputStringBase64, string keyPrivateBase64)
        {
            byte[] keyPrivateBytes = Convert.FromBase64String(keyPrivateBase64);

            return Decrypt(inputStringBase64, keyPrivateBytes);
        }

        public void GenerateKeyPair(out string keyPrivateBase64, out string keyPublicBase64)
        {
            // Creates a fresh random key pair of the configured size; the private blob includes
            // the public parameters, while the public blob holds only those, and both are returned
            // as Base64.
            RSACryptoServiceProvider rsaCryptoService = new RSACryptoServiceProvider((int)this.dwKeySize);
            byte[] keyPrivateBytes = rsaCryptoService.ExportCspBlob(true);
            byte[] keyPublicBytes = rsaCryptoService.ExportCspBlob(false);

            keyPrivateBase64 = Convert.ToBase64String(keyPrivateBytes);
            keyPublicBase64 = Convert.ToBase64String(keyPublicBytes);
        }
    }
}
