using System;
using System.Configuration;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Resources;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Web;

namespace SolraDex.AlyCE.Shared
{
    #region AlyanteKeys
    public class AlyanteKeys
    {
        public const String StatoAttualeCO = "StatoAttualeCO";
        public const String AttributiEstesiValoriCO = "AttributiEstesiValoriCO";
        public const String DescrizioneLingua = "DescrizioneLingua";
        public const String PubblicazioneAttualeCO = "PubblicazioneAttualeCO";
        public const String AttributiEstesiValoriDTO = "AttributiEstesiValoriDTO";
        public const String StatoAttualeDTO = "StatoAttualeDTO";
        public const String CodLinguaMg52 = "CodLinguaMg52";
    }
    #endregion

    #region CryptonEncDec
    public class CryptonEncDec
    {
        static readonly String _keyCrypt = "<ENCRYPTION_KEY_PLACEHOLDER>";

        static byte[] Encrypt(byte[] clearData, byte[] key, byte[] IV)
        {
            MemoryStream ms = new MemoryStream();

            Rijndael alg = Rijndael.Create();
            alg.Key = key;
            alg.IV = IV;

            CryptoStream cs = new CryptoStream(ms, alg.CreateEncryptor(), CryptoStreamMode.Write);
            cs.Write(clearData, 0, clearData.Length);
            cs.Close();

            return ms.ToArray();
        }

        public static string Encrypt(string clearText)
        {
            byte[] clearBytes = Encoding.Unicode.GetBytes(clearText);

            PasswordDeriveBytes pdb = new PasswordDeriveBytes(CryptonEncDec._keyCrypt,
                new byte[]{ 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00});

            return Convert.ToBase64String(CryptonEncDec.Encrypt(clearBytes, pdb.GetBytes(32), pdb.GetBytes(16)));
        }

        public static byte[] Encrypt(byte[] clearData)
        {
            PasswordDeriveBytes pdb = new PasswordDeriveBytes(CryptonEncDec._keyCrypt,
                new byte[]{ 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00});

            return CryptonEncDec.Encrypt(clearData, pdb.GetBytes(32), pdb.GetBytes(16));
        }

        public static void Encrypt(string pathFileIn, string pathFileOut)
        {
            FileStream fsIn = new FileStream(pathFileIn, FileMode.Open, FileAccess.Read);
            FileStream fsOut = new FileStream(pathFileOut, FileMode.Create, FileAccess.Write);

            PasswordDeriveBytes pdb = new PasswordDeriveBytes(CryptonEncDec._keyCrypt,
                new byte[]{ 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00});

            Rijndael alg = Rijndael.Create();
            alg.Key = pdb.GetBytes(32);
            alg.IV = pdb.GetBytes(16);
            CryptoStream cs = new CryptoStream(fsOut, alg.CreateEncryptor(), CryptoStreamMode.Write);

            Int32 bufferLen = 4096;
            byte[] buffer = new byte[bufferLen];
            Int32 bytesRead;
            do
            {
                bytesRead = fsIn.Read(buffer, 0, bufferLen);
                cs.Write(buffer, 0, bytesRead);
            } while (bytesRead != 0);
            cs.Close();
            fsIn.Close();
        }

        static byte[] Decrypt(byte[] cipherData, byte[] key, byte[] IV)
        {
            MemoryStream ms = new MemoryStream();

            Rijndael alg = Rijndael.Create();
            alg.Key = key;
            alg.IV = IV;

            CryptoStream cs = new CryptoStream(ms, alg.CreateDecryptor(), CryptoStreamMode.Write);
            cs.Write(cipherData, 0, cipherData.Length);
            cs.Close();

            return ms.ToArray();
        }

        public static string Decrypt(string cipherText)
        {
            Byte[] cipherBytes = Convert.FromBase64String(cipherText);

            PasswordDeriveBytes pdb = new PasswordDeriveBytes(CryptonEncDec._keyCrypt,
                new byte[]{ 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00});

            Byte[] clearBytes = CryptonEncDec.Decrypt(cipherBytes, pdb.GetBytes(32), pdb.GetBytes(16));

            return Encoding.Unicode.GetString(clearBytes);
        }

        public static byte[] Decrypt(byte[] cipherData)
        {
            PasswordDeriveBytes pdb = new PasswordDeriveBytes(CryptonEncDec._keyCrypt,
                new byte[]{ 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00});

            return CryptonEncDec.Decrypt(cipherData, pdb.GetBytes(32), pdb.GetBytes(16));
        }

        public static void Decrypt(string pathFileIn, string pathFileOut)
        {
            FileStream fsIn = new FileStream(pathFileIn, FileMode.Open, FileAccess.Read);
            FileStream fsOut = new FileStream(pathFileOut, FileMode.Create, FileAccess.Write);

            PasswordDeriveBytes pdb = new PasswordDeriveBytes(CryptonEncDec._keyCrypt,
                new byte[]{ 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00});

            Rijndael alg = Rijndael.Create();
            alg.Key = pdb.GetBytes(32);
            alg.IV = pdb.GetBytes(16);
            CryptoStream cs = new CryptoStream(fsOut, alg.CreateDecryptor(), CryptoStreamMode.Write);

            Int32 bufferLen = 4096;
            byte[] buffer = new byte[bufferLen];
            Int32 bytesRead;
            do
            {
                bytesRead = fsIn.Read(buffer, 0, bufferLen);
                cs.Write(buffer, 0, bytesRead);
            } while (bytesRead != 0);
            cs.Close();
            fsIn.Close();
        }
    }
    #endregion

    #region PathHelper
    /// <summary>
    /// Questa classe statica funge da helper per la ricerca delle risorse fisiche al di fuori del bin dell'applicazione
    /// </summary>
    public static class PathHelper
    {
        /// <summary>
        /// RootDir: valorizza il path con il rootdirectory del bin delle applicazioni
        /// </summary>
        public static String RootDir
        {
            get
            {
                HttpContext context = HttpContext.Current;
                if (context != null) return context.Server.MapPath("~/bin");
                return Path.GetDirectoryName(typeof(PathHelper).Assembly.Location);
            }
        }
    }
    #endregion

    #region AlyCECertUtils

    /// <summary>
    /// Classe che si appoggia a un certificato dell'archivio di sistema, scelto in base alla configurazione, per criptare i dati
    /// come i parametri della connessione al DB. La criptazione vera e propria è delegata all'assembly CertUtils caricato a runtime.
    /// </summary>
    [Obsolete("rimuovere")]
    public static class AlyCECertUtils
    {
        #region Costanti e campi

        /// <summary>
        /// Identificativo sulla CONSTANT HUB dell'assembly che gestisce la criptazione con certificato
        /// </summary>
        public const string certUtilsAssemblyString = "SolraDex.AlyCE.CertUtils";
        /// <summary>
        /// Nome del tipo API con cui si cripta e decripta la stringa
        /// </summary>
        public const string certEncryptionAPIName = "SolraDex.AlyCE.CertUtils.CertEncryptionAPI";
        /// <summary>
        /// Nome del metodo API con cui si cripta la stringa
        /// </summary>
        public const string encryptMethodName = "Encrypt";
        /// <summary>
        /// Nome del metodo API con cui si decripta la stringa
        /// </summary>
        public const string decryptMethodName = "Decrypt";

        #endregion

        #region Encrypt/Decrypt API

        /// <summary>
        /// Funzione che cripta una stringa con il certificato impostato in una configurazione
        /// </summary>
        /// <param name="valueToEncrypt">Valore da criprare</param>
        /// <param name="certConfigTarget">Configurazione del certificato</param>
        /// <returns></returns>
        public static string Encrypt(string valueToEncrypt, SolraDex.AlyCE.Common.Configuration.CertConfigTargets certConfigTarget)
        {
            //cripto con quello recuperato dalla configurazione del certificato
            return EncryptWithCertEncryptionAPI(valueToEncrypt, certConfigTarget);
        }

        public static string Encrypt(string valueToEncrypt, string certConfigTarget)
        {
            //cripto con quello recuperato dalla configurazione del certificato
            return EncryptWithCertEncryptionAPI(valueToEncrypt, certConfigTarget);
        }

        /// <summary>
        /// Funzione che cripta una stringa con il certificato utilizzato per la connessione al DB
        /// </summary>
        /// <param name="valueToEncrypt">Valore da criprare</param>
        /// <returns></returns>
        public static string EncryptForDBConnection(string valueToEncrypt)
        {
            //cripto con quello recuperato dalla configurazione del certificato
            return EncryptWithCertEncryptionAPI(valueToEncrypt, SolraDex.AlyCE.Common.Configuration.CertConfigTargets.DBConnection);
        }

        /// <summary>
        /// Funzione che cripta una stringa con il certificato utilizzato per IP24STS
        /// </summary>
        /// <param name="valueToEncrypt">Valore da criprare</param>
        /// <returns></returns>
        public static string EncryptForIP24STS(string valueToEncrypt)
        {
            //cripto con quello recuperato dalla configurazione del certificato
            return EncryptWithCertEncryptionAPI(valueToEncrypt, SolraDex.AlyCE.Common.Configuration.CertConfigTargets.IP24STS);
        }

        /// <summary>
        /// Funzione che cripta una stringa con il certificato utilizzato per LMAppServer
        /// </summary>
        /// <param name="valueToEncrypt">Valore da criprare</param>
        /// <returns></returns>
        public static string EncryptForLMAppServer(string valueToEncrypt)
        {
            //cripto con quello recuperato dalla configurazione del certificato
            return EncryptWithCertEncryptionAPI(valueToEncrypt, SolraDex.AlyCE.Common.Configuration.CertConfigTargets.LMAppServer);
        }

        /// <summary>
        /// Funzione che decripta una stringa con il certificato impostato in una configurazione
        /// </summary>
        /// <param name="valueToDecrypt">Valore da decriprare</param>
        /// <param name="certConfigTarget">Configurazione del certificato</param>
        /// <returns></returns>
        public static string Decrypt(string valueToDecrypt, SolraDex.AlyCE.Common.Configuration.CertConfigTargets certConfigTarget)
        {
            //decripto con quello recuperato dalla configurazione del certificato
            return DecryptWithCertEncryptionAPI(valueToDecrypt, certConfigTarget);
        }

        /// <summary>
        /// Funzione che decripta una stringa con il certificato impostato in una configurazione
        /// </summary>
        /// <param name="valueToDecrypt">Valore da decriprare</param>
        /// <param name="certConfigTarget">Configurazione del certificato</param>
        /// <returns></returns>
        public static string Decrypt(string valueToDecrypt, string certConfigTarget)
        {
            //decripto con quello recuperato dalla configurazione del certificato
            return DecryptWithCertEncryptionAPI(valueToDecrypt, certConfigTarget);
        }

        /// <summary>
        /// Funzione che decripta una stringa con il certificato utilizzato per la connessione al DB
        /// </summary>
        /// <param name="valueToDecrypt">Valore da decriprare</param>
        /// <returns></returns>
        public static string DecryptForDBConnection(string valueToDecrypt)
        {
            //decripto con quello recuperato dalla configurazione del certificato
            return DecryptWithCertEncryptionAPI(valueToDecrypt, SolraDex.AlyCE.Common.Configuration.CertConfigTargets.DBConnection);
        }

        /// <summary>
        /// Funzione che decripta una stringa con il certificato utilizzato per IP24STS
        /// </summary>
        /// <param name="valueToDecrypt">Valore da decriprare</param>
        /// <returns></returns>
        public static string DecryptForIP24STS(string valueToDecrypt)
        {
            //decripto con quello recuperato dalla configurazione del certificato
            return DecryptWithCertEncryptionAPI(valueToDecrypt, SolraDex.AlyCE.Common.Configuration.CertConfigTargets.IP24STS);
        }

        /// <summary>
        /// Funzione che decripta una stringa con il certificato utilizzato per LMAppServer
        /// </summary>
        /// <param name="valueToDecrypt">Valore da decriprare</param>
        /// <returns></returns>
        public static string DecryptForLMAppServer(string valueToDecrypt)
        {
            //decripto con quello recuperato dalla configurazione del certificato
            return DecryptWithCertEncryptionAPI(valueToDecrypt, SolraDex.AlyCE.Common.Configuration.CertConfigTargets.LMAppServer);
        }

        #endregion

        #region Certificate From Store

        /// <summary>
        /// Funzione che torna l'oggetto X509Certificate2 di un certificato memorizzato sul sistema in base alle informazioni del certificato
        /// </summary>
        /// <param name="configStoreName"></param>
        /// <param name="configStoreLocation"></param>
        /// <param name="certSubjectName"></param>
        /// <returns></returns>
        public static X509Certificate2 GetCertificateFromStore(string configStoreName, string configStoreLocation, string certSubjectName)
        {
            X509Certificate2 result = null;
            StoreName storeName = (StoreName)Enum.Parse(typeof(StoreName), configStoreName);
            StoreLocation storeLocation = (StoreLocation)Enum.Parse(typeof(StoreLocation), configStoreLocation);
            result = GetCertificateFromStore(storeName, storeLocation, certSubjectName);
            return result;
        }

        /// <summary>
        /// Funzione che torna l'oggetto X509Certificate2 di un certificato memorizzato sul sistema in base alle informazioni del certificato
        /// </summary>
        /// <param name="storeName"></param>
        /// <param name="storeLocation"></param>
        /// <param name="certSubjectName"></param>
        /// <returns></returns>
        public static X509Certificate2 GetCertificateFromStore(StoreName storeName, StoreLocation storeLocation, string certSubjectName)
        {
            X509Certificate2 result = null;
            var store = new X509Store(storeName, storeLocation);
            try
            {
                store.Open(OpenFlags.ReadOnly);
                X509Certificate2Collection certificates = store.Certificates;
                if (certificates != null && certificates.Count > 0)
                {
                    var clientFoundCertificates = certificates.Find(X509FindType.FindBySubjectName, certSubjectName, false);
                    if (clientFoundCertificates != null && clientFoundCertificates.Count > 0)
                    {
                        result = clientFoundCertificates[0];
                    }
                }
            }
            finally
            {
                store.Close();
            }
            return result;
        }

        #endregion

        #region Core

        /// <summary>
        /// Funzione in grado di recuperare il certificato in base alla sua configurazione
        /// </summary>
        /// <param name="certConfigTarget"></param>
        /// <returns></returns>
        private static X509Certificate2 GetCertificateFromConfig(string certConfigTarget)
        {
            if (SolraDex.AlyCE.Common.Configuration.CertConfigManager.CertificateConfigurations == null)
            {
                throw new Exception("Non ci sono configurazioni dei certificati nel config file nella sezione CertificateCollection");
            }

            var configurazioneCert = SolraDex.AlyCE.Common.Configuration.CertConfigManager.GetCertificateConfigurationByTarget(certConfigTarget);
            if (configurazioneCert == null)
            {
                throw new Exception(string.Format("Le informazioni della configurazione del certificato con target {0} non sono valorizzate nel config file", certConfigTarget));
            }

            var cert = GetCertificateFromStore(configurazioneCert.StoreName, configurazioneCert.StoreLocation, configurazioneCert.SubjectName);
            if (cert == null)
            {
                throw new Exception(string.Format("Non è stato possibile recuperare il certificato {0} dall archivio dei certificati con nome dell archivio {1} e percorso dell archivio {2}", configurazioneCert.SubjectName, configurazioneCert.StoreName, configurazioneCert.StoreLocation));
            }

            return cert;
        }

        /// <summary>
        /// Funzione in grado di criptare la stringa utilizzando la confgurazione del certificato
        /// </summary>
        /// <param name="valueToEncrypt"></param>
        /// <param name="certConfigTarget"></param>
        /// <returns></returns>
        private static string EncryptWithCertEncryptionAPI(string valueToEncrypt, Common.Configuration.CertConfigTargets certConfigTarget)
        {
            return EncryptWithCertEncryptionAPI(valueToEncrypt, certConfigTarget.ToString());
        }

        /// <summary>
        /// Funzione in grado di criptare la stringa utilizzando la confgurazione del certificato
        /// </summary>
        /// <param name="valueToEncrypt"></param>
        /// <param name="certConfigTarget"></param>
        /// <returns></returns>
        private static string EncryptWithCertEncryptionAPI(string valueToEncrypt, string certConfigTarget)
        {
            string result = null;
            var cert = GetCertificateFromConfig(certConfigTarget);
            result = System.Reflection.Assembly.Load(certUtilsAssemblyString).GetType(certEncryptionAPIName).GetMethod(encryptMethodName, new Type[] { typeof(X509Certificate2), typeof(string) }).Invoke(null, new object[] { cert, valueToEncrypt }) as string;
            return result;
        }

        /// <summary>
        /// Funzione in grado di decriptare la stringa utilizzando la configurazione del certificato
        /// </summary>
        /// <param name="valueToDecrypt">Valore da decriprare</param>
        /// <param name="certConfigTarget">Configurazione del certificato</param>
        /// <returns></returns>
        private static string DecryptWithCertEncryptionAPI(string valueToDecrypt, Common.Configuration.CertConfigTargets certConfigTarget)
        {
            return DecryptWithCertEncryptionAPI(valueToDecrypt, certConfigTarget.ToString());
        }    
        
        /// <summary>
        /// Funzione in grado di decriptare la stringa utilizzando la configurazione del certificato
        /// </summary>
        /// <param name="valueToDecrypt">Valore da decriprare</param>
        /// <param name="certConfigTarget">Configurazione del certificato</param>
        /// <returns></returns>
        private static string DecryptWithCertEncryptionAPI(string valueToDecrypt, string certConfigTarget)
        {
            string result = null;
            var cert = GetCertificateFromConfig(certConfigTarget);
            result = System.Reflection.Assembly.Load(certUtilsAssemblyString).GetType(certEncryptionAPIName).GetMethod(decryptMethodName, new Type[] { typeof(X509Certificate2), typeof(string) }).Invoke(null, new object[] { cert, valueToDecrypt }) as string;
            return result;
        }

        #endregion
    }
    #endregion
}
