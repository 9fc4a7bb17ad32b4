// Stand-in (not the product's services) of the Knos CS preservation services, on the contracts of 055_OBRILOR (also
// used by 060_BRALAZA as CSC_*), for the Knos tests and 060's example (hosted on 127.0.0.1 by the caller). It knows the
// account "utente"/"pwd": BasicAuthentication checks the password; GetTicket gives a fresh ticket and the caller's
// address; DigestAuthentication checks SHA1(lower(user) + address + SHA1(lower(user) + lower(password)) + ticket)
// (uppercase hex, ISO-8859-1) and gives the security token it issued, which every other call must carry. Each PdI uploaded
// is kept under a new id (from 501 on) with the file sent: its state (Conservato since the upload) and its file are read
// back from there, and an id never given gets a fault.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using System.ServiceModel;
using System.Text;
using OBRILOR.FileTransfer;
using OBRILOR.ServizioCS;
using OBRILOR.UserAuthentication;
using CsFile = OBRILOR.FileTransfer;
using CsServizio = OBRILOR.ServizioCS;

namespace LocalServices
{
    /// <summary>The Knos CS (preservation) services on this machine, on the contracts of 055 (also used by 060).</summary>
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, IncludeExceptionDetailInFaults = true)]
    internal sealed class KnosCsService : IUserAuthentication, IFileTransfer, IServizioCS
    {
        public readonly List<string> Calls = new List<string>();
        public UploadPdIInputDC LastPdI;
        public UploadTypedPdIInputDC LastTypedPdI;
        public string LastToken;
        public string LastLanguage;
        private const string User = "utente", Password = "pwd", ClientAddress = "127.0.0.1";
        /// <summary>The ticket handed out and the security token issued by this instance.</summary>
        public readonly string Ticket = Guid.NewGuid().ToString("N"), Token = Guid.NewGuid().ToString("N");
        /// <summary>The PdIs uploaded, by id: the file sent and the time of upload.</summary>
        public readonly Dictionary<string, KeyValuePair<CsServizio.FileInfoDC_v2, DateTime>> Uploaded = new Dictionary<string, KeyValuePair<CsServizio.FileInfoDC_v2, DateTime>>();

        private static string Sha1(string s)
        {
            using (SHA1 sha1 = SHA1.Create())
                return string.Concat(sha1.ComputeHash(Encoding.GetEncoding("ISO-8859-1").GetBytes(s)).Select(b => b.ToString("X2")));
        }

        private void CheckToken(string token)
        {
            if (token != Token)
                throw new FaultException("Security token non valido");
        }

        private void ReadLanguage()
        {
            int header = OperationContext.Current.IncomingMessageHeaders.FindHeader("Language", "KnosCSServices");
            LastLanguage = header < 0 ? null : OperationContext.Current.IncomingMessageHeaders.GetHeader<string>(header);
        }

        /// <summary>Keeps the file of a new PdI (its type and hash as sent) and gives its id.</summary>
        private string Keep(string fileName, byte[] content, object fileType, object hashType, string hashValue)
        {
            string id = (501 + Uploaded.Count).ToString();
            var file = new CsServizio.FileInfoDC_v2
            {
                FileName = fileName, FileContent = content, FileSize = content.Length, FileType = (CsServizio.PdIFileType)(int)fileType,
                HashType = (CsServizio.HashType)(int)hashType, HashValue = hashValue
            };
            Uploaded[id] = new KeyValuePair<CsServizio.FileInfoDC_v2, DateTime>(file, DateTime.Now);
            return id;
        }

        /// <summary>The PdI of the id, or the service's fault for an id it never gave.</summary>
        private KeyValuePair<CsServizio.FileInfoDC_v2, DateTime> Find(string idPdI)
        {
            KeyValuePair<CsServizio.FileInfoDC_v2, DateTime> uploaded;
            if (!Uploaded.TryGetValue(idPdI, out uploaded))
                throw new FaultException("PdI " + idPdI + " inesistente");
            return uploaded;
        }

        public AuthenticationOutputDC BasicAuthentication(BasicAuthenticationInputDC input)
        {
            ReadLanguage();
            Calls.Add("CS basic " + input.UserName);
            if (input.UserName != User || input.Password != Password)
                throw new FaultException("Credenziali errate");
            return new AuthenticationOutputDC { UserIdentity = new UserIdentityDC { Username = input.UserName, SecurityToken = Token } };
        }

        public TicketOutputDC GetTicket(OBRILOR.UserAuthentication.BaseUserIdentityInputDC identity)
        {
            if (identity.Username != User)
                throw new FaultException("Utente sconosciuto");
            return new TicketOutputDC { Ticket = Ticket, ClientIPAddress = ClientAddress };
        }

        public AuthenticationOutputDC DigestAuthentication(DigestAuthenticationInputDC input)
        {
            Calls.Add("CS digest " + input.Ticket + " " + input.Digest.Length);
            if (input.UserName != User || input.Ticket != Ticket
                || input.Digest != Sha1(User.ToLower() + ClientAddress + Sha1(User.ToLower() + Password.ToLower()) + Ticket))
                throw new FaultException("Autenticazione fallita per " + input.UserName);
            return new AuthenticationOutputDC
            {
                UserIdentity = new UserIdentityDC { SecurityToken = Token },
                ServiceInfo = new ServiceInfoDC { ServiceVersion = "2.1" }
            };
        }

        public UploadPdIOutputDC UploadPdI(CsFile.UserIdentityInputDC identity, UploadPdIInputDC input)
        {
            LastToken = identity.SecurityToken;
            CheckToken(identity.SecurityToken);
            LastPdI = input;
            DatiDocumentoDC d = input.DatiDocumento;
            return new UploadPdIOutputDC { IdPdI = int.Parse(Keep(d.FileName, d.FileContent, d.FileType, d.HashType, d.HashValue)) };
        }

        public UploadPdIOutputDC_v2 UploadPdI_v2(CsFile.UserIdentityInputDC identity, UploadTypedPdIInputDC input)
        {
            ReadLanguage();
            LastToken = identity.SecurityToken;
            CheckToken(identity.SecurityToken);
            LastTypedPdI = input;
            PdIBase pdi = input.PdIBase;
            // The typed PdIs that have a file type carry it in their own FileType.
            PropertyInfo fileType = pdi.GetType().GetProperty("FileType", BindingFlags.Instance | BindingFlags.NonPublic);
            return new UploadPdIOutputDC_v2 { IdPdI = Keep(pdi.FileName, pdi.FileContent, fileType?.GetValue(pdi) ?? CsServizio.PdIFileType.Altro, pdi.HashType, pdi.HashValue) };
        }

        public GetPdIOutputDC GetPdI(CsServizio.UserIdentityInputDC identity, int idPdI, bool downloadFile)
        {
            CheckToken(identity.SecurityToken);
            DateTime changed = Find(idPdI.ToString()).Value;
            return new GetPdIOutputDC { InfoPdI = new InfoPdIDC { IdPdI = idPdI, IdStatus = 3, StatusName = "Conservato", DateChangeStatus = changed } };
        }

        /// <summary>The preserved file of a PdI: the one uploaded.</summary>
        public GetTypedPdIOutputDC_v2 GetTypedPdI_v2(CsServizio.UserIdentityInputDC identity, string idPdI, bool downloadFile)
        {
            LastToken = identity.SecurityToken;
            CheckToken(identity.SecurityToken);
            Calls.Add("GetTypedPdI_v2 " + idPdI + " " + downloadFile);
            return new GetTypedPdIOutputDC_v2 { InfoTypedPdI = new InfoPdI2014DC_v2 { IdPdI = idPdI, FileInfo = Find(idPdI).Key } };
        }

        SearchPdIOutputDC IServizioCS.SearchPdI(CsServizio.UserIdentityInputDC u, SearchPdIInputDC s) { throw new NotSupportedException(); }
        GetTypedPdIOutputDC IServizioCS.GetTypedPdI(CsServizio.UserIdentityInputDC u, int id, bool d) { throw new NotSupportedException(); }
        SearchTypedPdIOutputDC IServizioCS.SearchTypedPdI(CsServizio.UserIdentityInputDC u, SearchPdIInputDC s) { throw new NotSupportedException(); }
        SearchTypedPdIOutputDC_v2 IServizioCS.SearchTypedPdI_v2(CsServizio.UserIdentityInputDC u, SearchPdIInputDC s) { throw new NotSupportedException(); }
        RichiestaACCOutputDC IServizioCS.RichiediAttestatoCorrettaConservazione(CsServizio.UserIdentityInputDC u, RichiestaACCInputDC a) { throw new NotSupportedException(); }
        RichiestaACCOutputDC_v2 IServizioCS.RichiediAttestatoCorrettaConservazione_v2(CsServizio.UserIdentityInputDC u, RichiestaACCInputDC_v2 a) { throw new NotSupportedException(); }
        GetTipoDocumentoOutputDC IServizioCS.GetTipoDocumento(CsServizio.UserIdentityInputDC u, int id) { throw new NotSupportedException(); }
        GetTipoDocumentoOutputDC_v2 IServizioCS.GetTipoDocumento_v2(CsServizio.UserIdentityInputDC u, string id) { throw new NotSupportedException(); }
        SearchTipoDocumentoOutputDC IServizioCS.GetTipiDocumenti(CsServizio.UserIdentityInputDC u, SearchTipoDocumentoInputDC s) { throw new NotSupportedException(); }
        SearchTipoDocumentoOutputDC_v2 IServizioCS.GetTipiDocumenti_v2(CsServizio.UserIdentityInputDC u, SearchTipoDocumentoInputDC s) { throw new NotSupportedException(); }
        SearchPdAOutputDC IServizioCS.GetRandomIdPdAList(CsServizio.UserIdentityInputDC u, int max) { throw new NotSupportedException(); }
        SearchPdAOutputDC_v2 IServizioCS.GetRandomIdPdAList_v2(CsServizio.UserIdentityInputDC u, int max) { throw new NotSupportedException(); }
        RichiestaAttestatiOutputDC IServizioCS.RichiediAttestatiCorrettaConservazione(CsServizio.UserIdentityInputDC u, RichiestaACCInputDC[] r) { throw new NotSupportedException(); }
        RichiestaAttestatiOutputDC_v2 IServizioCS.RichiediAttestatiCorrettaConservazione_v2(CsServizio.UserIdentityInputDC u, RichiestaACCInputDC_v2[] r) { throw new NotSupportedException(); }
        VerificaAttestatiOutputDC IServizioCS.VerificaAttestatiCorrettaConservazione(CsServizio.UserIdentityInputDC u, int id) { throw new NotSupportedException(); }
        VerificaAttestatiOutputDC_v2 IServizioCS.VerificaAttestatiCorrettaConservazione_v2(CsServizio.UserIdentityInputDC u, string id) { throw new NotSupportedException(); }
    }
}
