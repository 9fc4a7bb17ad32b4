/*
 * Sets properties on a document object by dotted name through reflection, recording each stored
 * value in metadataCct, and fetches a publication from the ServizioCS service, optionally saving
 * its file to the temp folder. SetObjectProperty creates a missing subject record when it is first
 * needed, wraps the numbered fields in name/value records, and then converts the value by the
 * property's underlying type. GetPubblication logs in only when no identity is held, and it
 * reports failures through ErroreCCT with a code instead of throwing.
 */
using System;
using System.Linq;
using System.Runtime.Serialization.Json;
using System.Security.Cryptography.X509Certificates;
using System.ServiceModel;
using System.Xml.Schema;
using System.Xml.Serialization;
using System.IO;
using System.Reflection;
using System.Security.Cryptography;
using OBRILOR.FileTransfer;
using OBRILOR.ServizioCS;
using NLog;
using SharedInterfaces;

namespace OBRILOR
{
    public partial class CLSHM_CCT : ICLSHM_CCT
    {
        /// <summary>
        /// A name such as "SoggettoFornitore.X" creates SoggettoFornitore if it is null, sets X on
        /// it, and records the value under the key "SoggettoFornitore-X".
        /// </summary>
        private void SetObjectProperty(dynamic obj, string propertyName, object value)
        {
            dynamic target = obj;
            // The key is taken before propertyName is shortened, so it keeps the group prefix,
            // with every dot turned into a dash.
            string metadataKey = propertyName.Replace(".", "-");
            if (propertyName.IndexOf(".") > -1)
            {
                // Only the first dot splits the name: "A.B.C" gives the group "A" and the name
                // "B.C", which GetProperty cannot match, so nothing is set.
                string NomeGruppo = propertyName.Substring(0, propertyName.IndexOf("."));
                propertyName = propertyName.Substring(propertyName.IndexOf(".") + 1);
                // An unlisted group leaves target as obj, so the remaining name is looked up on the
                // document itself.
                switch (NomeGruppo)
                {
                    case "SoggettoProduttore":
                        if (obj.SoggettoProduttore == null)
                            obj.SoggettoProduttore = new OBRILOR.FileTransfer.SoggettoDC();
                        target = obj.SoggettoProduttore;
                        break;
                    case "SoggettoDestinatario":
                        if (obj.SoggettoDestinatario == null)
                            obj.SoggettoDestinatario = new OBRILOR.FileTransfer.SoggettoDC();
                        target = obj.SoggettoDestinatario;
                        break;
                    case "SoggettoFornitore":
                        if (obj.SoggettoFornitore == null)
                            obj.SoggettoFornitore = new OBRILOR.FileTransfer.SoggettoDC();
                        target = obj.SoggettoFornitore;
                        break;
                    default:
                        break;
                }
            }

            // Non-public and static properties are matched too; an unknown name or a null value
            // leaves the object and metadataCct unchanged.
            PropertyInfo property = target.GetType().GetProperty(propertyName, BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic);
            if (property != null && value != null)
            {
                // These are unboxing casts, so the value must already have the exact type: an int
                // passed for Decimale1 throws InvalidCastException, which is not caught here. The
                // record's name is lowercased, so "Decimale2" becomes "decimale2".
                switch (propertyName)
                {
                    case "DataOra1":
                    case "DataOra2":
                    case "DataOra3":
                        value = new OBRILOR.FileTransfer.DateTimeNameValueDC { Name = propertyName.ToLower(), Value = (DateTime)value };
                        break;
                    case "Decimale1":
                    case "Decimale2":
                    case "Decimale3":
                        value = new OBRILOR.FileTransfer.DecimalNameValueDC { Name = propertyName.ToLower(), Value = (decimal)value };
                        break;
                    case "Intero1":
                    case "Intero2":
                    case "Intero3":
                        value = new OBRILOR.FileTransfer.IntegerNameValueDC { Name = propertyName.ToLower(), Value = (Int32)value };
                        break;
                    case "Testo1":
                    case "Testo2":
                    case "Testo3":
                        value = new OBRILOR.FileTransfer.NameValueDC { Name = propertyName.ToLower(), Value = (string)value };
                        break;
                    default:
                        break;
                }
                // A Nullable<int> property unwraps to Int32, so it follows the same parse path as
                // a plain int.
                var pt = property.PropertyType.IsGenericType && property.PropertyType.GetGenericTypeDefinition() == typeof(Nullable<>) ? property.PropertyType.GetGenericArguments().First() : property.PropertyType;
                switch (pt.Name)
                {
                    case "Int32":
                        // The value goes through ToString and is parsed, so both 42 and "42" work;
                        // other text throws FormatException.
                        property.SetValue(target, Int32.Parse(value.ToString()), null);
                        metadataCct.Add(metadataKey, Int32.Parse(value.ToString()).ToString());
                        break;
                    case "DateTime":
                        property.SetValue(target, DateTime.Parse(value.ToString()), null);
                        // Parsing uses the current culture, but the metadata is always written in
                        // the fixed yyyy-MM-ddTHH:mm:ss form.
                        metadataCct.Add(metadataKey, DateTime.Parse(value.ToString()).ToString("yyyy-MM-ddTHH:mm:ss"));
                        break;
                    case "DateTimeNameValueDC":
                    case "DecimalNameValueDC":
                    case "IntegerNameValueDC":
                    case "NameValueDC":
                        // The numbered fields take the name/value record built above.
                        property.SetValue(target, value, null);
                        metadataCct.Add(metadataKey, ((dynamic)value).Value.ToString());
                        break;
                    default:
                        // Empty text is skipped, so the property keeps its previous value and no
                        // metadata entry is added.
                        if (value.ToString() != "")
                        {
                            property.SetValue(target, value.ToString(), null);
                            metadataCct.Add(metadataKey, value.ToString());
                        }
                        
                        break;

                }
            }
        }

        /// <summary>
        /// When DownloadFile is false, a successful call returns true and leaves DownloadedFilePath
        /// unchanged.
        /// </summary>
        public bool GetPubblication(string IdPdI, ref string DownloadedFilePath, bool DownloadFile = true)
        {
            try
            {
                // An existing token is reused without checking whether it is still valid.
                if (UserIdentity == null) Login();
                var UserInput = new OBRILOR.ServizioCS.UserIdentityInputDC();
                UserInput.SecurityToken = UserIdentity.SecurityToken;
                UserInput.Username = UserName;
                OBRILOR.ServizioCS.GetTypedPdIOutputDC_v2 result = ServizioCS.GetTypedPdI_v2(UserInput, IdPdI, DownloadFile);
                if (DownloadFile)
                {
                    if (result.InfoTypedPdI == null)
                    {
                        // Code 5 marks a missing file, while code 4 below covers any exception.
                        this.ErroreCCT("Errore: File CCT non disponibile", 5);
                        return false;
                    }
                    // GetFileName drops any directory part of the name the service sends, so the
                    // file lands directly in the temp folder and overwrites a file with the same
                    // name.
                    string fileName = Path.GetFileName(result.InfoTypedPdI.FileInfo.FileName);
                    File.WriteAllBytes(Path.Combine(Path.GetTempPath(), fileName), result.InfoTypedPdI.FileInfo.FileContent);
                    // Concatenation gives the same path as the Combine above because GetTempPath
                    // ends with a separator.
                    DownloadedFilePath = System.IO.Path.GetTempPath() + fileName;
                }
                return true;
            }
            catch (Exception ex)
            {
                // Exceptions from Login, the service call or the file write all end up here.
                this.ErroreCCT("Errore in GetPubblication: " + ex.Message, 4);
                return false;
            }

        }
    }

}
