/*
 * Encrypts text into Base64 and back. A string becomes ISO-8859-1 bytes, goes through AES
 * (Rijndael with a 128-bit block, CBC and PKCS7) using the class-level key and IV strings, and is
 * then Base64-encoded. Decrypt runs the same steps in reverse. The public string methods call the
 * private byte-array overloads, and GetMD5Hash separately returns an uppercase hex digest.
 */
using System;
using System.IO;
using System.Text;
using System.Security.Cryptography;

namespace SolraDex.Alyante.TSIDclient
{
   class BusSecurityClass
   {

      /// <summary>
      /// Both strings are converted with ISO-8859-1, one byte per character, so the IV must be 16
      /// characters and the password 16, 24 or 32 characters to form a valid AES key.
      /// </summary>
      static string IV = "<AES_IV>";
      static string AesPassword = "<AES_PASSWORD>";


      static byte[] Encrypt(byte[] clearData, byte[] Key, byte[] IV)
      {
         MemoryStream ms = new MemoryStream();
         Rijndael alg = Rijndael.Create();

         alg.BlockSize = 128;

         alg.Padding = PaddingMode.PKCS7;

         alg.Mode = CipherMode.CBC;

         alg.Key = Key;
         alg.IV = IV;
         CryptoStream cs = new CryptoStream(ms,
            alg.CreateEncryptor(), CryptoStreamMode.Write);
         cs.Write(clearData, 0, clearData.Length);
         // Closing writes the final padded block, which ToArray would otherwise miss; with PKCS7,
         // 20 clear bytes give 32 cipher bytes, and exactly 16 clear bytes also give 32, because a
         // full padding block is added.
         cs.Close();
         byte[] encryptedData = ms.ToArray();
         return encryptedData;
      }

      internal static string Encrypt(string clearText)
      {
         // Characters above U+00FF become '?' here, so such text does not come back unchanged from
         // Decrypt.
         byte[] clearBytes = Encoding.GetEncoding("ISO-8859-1").GetBytes(clearText);

         byte[] IVB = StringToByteArray(IV);
         return Convert.ToBase64String(Encrypt(clearBytes, StringToByteArray(AesPassword), IVB));
      }

      static byte[] Decrypt(byte[] cipherData, byte[] Key, byte[] IV)
      {
         MemoryStream ms = new MemoryStream();

         Rijndael alg = Rijndael.Create();

         alg.Padding = PaddingMode.PKCS7;

         alg.Mode = CipherMode.CBC;

         alg.BlockSize = 128;

         alg.Key = Key;
         alg.IV = IV;
         CryptoStream cs = new CryptoStream(ms,
            alg.CreateDecryptor(), CryptoStreamMode.Write);
         cs.Write(cipherData, 0, cipherData.Length);
         // Padding is checked and removed here; cipher data whose length is not a multiple of 16
         // bytes makes this throw.
         cs.Close();

         return ms.ToArray();
      }
      internal static string Decrypt(string cipherText)
      {
         Encoding en = Encoding.GetEncoding("ISO-8859-1");//byte array to latin encoding

         byte[] dataz = Convert.FromBase64String(cipherText);

         byte[] IVB = StringToByteArray(IV);
         byte[] decrypted = Decrypt(dataz, StringToByteArray(AesPassword), IVB);

         return en.GetString(decrypted);
      }

      private static string ByteArrayToString(byte[] input)
      {
         Encoding en = Encoding.GetEncoding("ISO-8859-1");
         return en.GetString(input);
      }
      private static byte[] StringToByteArray(string str)
      {
         Encoding en = Encoding.GetEncoding("ISO-8859-1");
         return en.GetBytes(str);
      }

      internal static string GetMD5Hash(string input)
      {
         MD5 md5Hash = MD5.Create();

         // Convert the input string to a byte array and compute the hash.
         byte[] data = Encoding.ASCII.GetBytes(input);

         // Create a new Stringbuilder to collect the bytes
         // and create a string.
         StringBuilder sBuilder = new StringBuilder();

         byte[] data2 = md5Hash.ComputeHash(data);

         // Loop through each byte of the hashed data 
         // and format each one as a hexadecimal string.
         for (int i = 0; i < data2.Length; i++)
         {
            // X2 gives two uppercase hex digits per byte, e.g. 10 becomes 0A, so the 16-byte
            // digest yields a 32-character string.
            sBuilder.Append(data2[i].ToString("X2"));
         }

         // Return the hexadecimal string.
         return sBuilder.ToString();
      }

   }
}
