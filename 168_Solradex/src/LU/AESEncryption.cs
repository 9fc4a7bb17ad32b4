using System;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Text;

namespace Solradex.LU
{
    [ComVisible(true),
    Guid("339423EF-B58B-46AC-8D1E-139536EF87CB"),
    ProgId("Solradex.LU_AESEncryption"),
    ClassInterface(ClassInterfaceType.None)]
    public class AESEncryption: IAESEncryption
    {
        private bool modeCBC = true;

        private const int dwKeySize = 256;
        private const int IVSize = 16;

        public bool ModeCBC
        {
            get { return modeCBC; }
            set { modeCBC = value; }
        }

        public string Encrypt(string inputString, byte[] keyBytes)
        {
            string outputStringBase64 = string.Empty;

            if (string.IsNullOrEmpty(inputString))
                return outputStringBase64;

            if (keyBytes.Length != 32)
                return outputStringBase64;

            using (AesCryptoServiceProvider aesService = new AesCryptoServiceProvider())
            {
                try
                {
                    aesService.KeySize = AESEncryption.dwKeySize;
                    aesService.BlockSize = 128; //128 è il valore di default
                    aesService.Mode = this.modeCBC ? CipherMode.CBC : CipherMode.ECB;
                    aesService.Padding = PaddingMode.ISO10126;
                    aesService.Key = keyBytes;                    

                    byte[] inputArray = Encoding.UTF8.GetBytes(inputString);
                    ICryptoTransform encryptor = aesService.CreateEncryptor();

                    byte[] resultArray = encryptor.TransformFinalBlock(inputArray, 0, inputArray.Length);
                    if (this.modeCBC)
                    {
                        outputStringBase64 = Convert.ToBase64String(aesService.IV);
                        outputStringBase64 = outputStringBase64 + Convert.ToBase64String(resultArray);
                    }
                    else
                        outputStringBase64 = Convert.ToBase64String(resultArray);
                }
                catch (Exception exc)
                {
                    throw new Exception("Impossibile criptare il obbera. Codice di errore: " + exc.Message);
                }
            }

            return outputStringBase64;
        }

        public string Encrypt(string inputString, string keyBase64)
        {
            byte[] keyBytes = Convert.FromBase64CharArray(keyBase64.ToCharArray(), 0, keyBase64.Length);

            return Encrypt(inputString, keyBytes);
        }

        public string Decrypt(string inputStringBase64, byte[] keyBytes)
        {
            string outputString = string.Empty;

            if (string.IsNullOrEmpty(inputStringBase64))
                return outputString;

            if (keyBytes.Length != 32)
                return outputString;            

            using (AesCryptoServiceProvider aesService = new AesCryptoServiceProvider())
            {
                try
                {
                    byte[] arrayToDecrypt;
                    
                    // Per eliminare la ridondanza, la dimensione del vettore di inizializzazione non è riportato nel obbera criptato, dal momento
                    // che è semore di 16 byte. Dal momento che dopo la codifica in base64 si ha che ogni 3 byte occupati del vettore della stringa di
                    // obbera sono riportati su 4 byte, per decriptare corettamente la stringa, bisogna prima calcolare il numero esatto di byte occupati dal vettore di 16 byte.
                    int base64IVSize = 4 * (int)Math.Ceiling(((double)AESEncryption.IVSize / 3));

                    aesService.KeySize = AESEncryption.dwKeySize;                    
                    aesService.BlockSize = 128; //128 è il valore di default
                    aesService.Mode = this.modeCBC ? CipherMode.CBC : CipherMode.ECB;
                    aesService.Padding = PaddingMode.ISO10126;
                    
                    aesService.Key = keyBytes;
                    if (this.modeCBC)
                        aesService.IV = Convert.FromBase64CharArray(inputStringBase64.ToCharArray(), 0, base64IVSize);
                    
                    ICryptoTransform decryptor = aesService.CreateDecryptor();

                    // Se non si utilizza il vettore di inizializzazione, non devo escluderlo dalla stringa criptata da interpretare.
                    if (!this.modeCBC)
                        arrayToDecrypt = Convert.FromBase64CharArray(inputStringBase64.ToCharArray(), 0, inputStringBase64.Length);
                    else
                        arrayToDecrypt = Convert.FromBase64CharArray(inputStringBase64.ToCharArray(), base64IVSize, inputStringBase64.Length - base64IVSize);

                    outputString = Encoding.UTF8.GetString(decryptor.TransformFinalBlock(arrayToDecrypt, 0, arrayToDecrypt.Length));
                }
                catch (Exception exc)
                {
                    throw new Exception("Impossibile decriptare il obbera. Codice di errore: " + exc.Message);
                }
            }

            return outputString;
        }

        public string Decrypt(string inputStringBase64, string keyBase64)
        {
            byte[] keyBytes = Convert.FromBase64CharArray(keyBase64.ToCharArray(), 0, keyBase64.Length);

            return Decrypt(inputStringBase64, keyBytes);
        }

        /// <summary>
        /// Genera la chiave di cifratura a 256 bit (32 byte) a partire dalla passphrase
        /// </summary>
        public string GenerateKey(string passid)
        {
            string key = string.Empty;
            int KeySize = 32; // 256 bit

            if (String.IsNullOrEmpty(passid))
                return string.Empty;

            key = passid;
            if (key.Length > 0 && key.Length < KeySize)
            {
                // se la passphrase è più corta di 256 bit
                // genero una passphrase di 256 bit, valida
                while (key.Length < KeySize)
                    key += key;
            }

            if (key.Length > KeySize)
                key = key.Substring(0, KeySize);

            if (key.Length == KeySize)
                key = Convert.ToBase64String(Encoding.UTF8.GetBytes(key));

            return key;
        }
    }    
}
