using System;
using System.Collections.Generic;
using System.Dynamic;
using System.IO;
using System.Linq;
using System.Text;
using OBRILOR;
using OBRILOR.FileTransfer;
using Xunit;

namespace Knos.Tests
{
    /// <summary>The Knos CS services where CLSHM_CCT finds them: {url}/knos/wcf/CS/*.svc/http/binary (binary over HTTP).</summary>
    public sealed class KnosCsFixture : IDisposable
    {
        internal readonly KnosCsService Cs = new KnosCsService();
        public readonly string Url = LocalService.FreeBaseAddress();
        private readonly List<LocalService> hosts = new List<LocalService>();

        public KnosCsFixture()
        {
            hosts.Add(new LocalService(Cs, typeof(OBRILOR.UserAuthentication.IUserAuthentication), new CustomHTTPBinding(false), Url, "/knos/wcf/CS/UserAuthentication.svc/http/binary"));
            hosts.Add(new LocalService(Cs, typeof(IFileTransfer), new CustomHTTPBinding(false), Url, "/knos/wcf/CS/FileTransfer.svc/http/binary"));
            hosts.Add(new LocalService(Cs, typeof(OBRILOR.ServizioCS.IServizioCS), new CustomHTTPBinding(false), Url, "/knos/wcf/CS/ServizioCS.svc/http/binary"));
        }

        public void Dispose()
        {
            hosts.ForEach(h => h.Dispose());
        }
    }

    public class ObrilorTests : IClassFixture<KnosCsFixture>
    {
        private readonly KnosCsFixture knos;
        private readonly List<string> errors = new List<string>();

        public ObrilorTests(KnosCsFixture knos)
        {
            this.knos = knos;
        }

        /// <summary>
        /// The component as the VB6 program makes it: ErroreCCT handled, the company database given.
        /// CaricaParametri reads HM30_PARGEN on SQL Server, not here: the test sets what it loads.
        /// </summary>
        private CLSHM_CCT Cct(string password = "pwd", byte tipoFirma = 1)
        {
            CLSHM_CCT cct = new CLSHM_CCT();
            cct.ErroreCCT += (message, code) => errors.Add(code + " " + message);
            Assert.ThrowsAny<Exception>(() => cct.ConnectionStringNET = "Data Source=127.0.0.1,1;Initial Catalog=ALYANTE;Connect Timeout=1");
            cct.Url = knos.Url;
            cct.HttpsMode = false;
            cct.UserName = "utente";
            cct.Password = password;
            cct.TipoFirma = tipoFirma;
            return cct;
        }

        private static dynamic Configurazione(string guid)
        {
            dynamic ditta = new ExpandoObject();
            ditta.RagSoc = "Azienda Spa";
            ditta.CodiceFiscale = "01234567890";
            ditta.PartitaIva = "01234567890 ";
            dynamic configurazione = new ExpandoObject();
            configurazione.Classe = "PdI2014DC";
            configurazione.GUID = guid;
            configurazione.DocId = 7;
            configurazione.Ditta = ditta;
            return configurazione;
        }

        /// <summary>Publishes a file of its own (the id is then recorded on SQL Server, not here) and gives the id the service kept it under.</summary>
        private string Preserve(string content)
        {
            string file = Path.Combine(Path.GetTempPath(), "registro-" + Guid.NewGuid().ToString("N") + ".pdf.p7m");
            File.WriteAllText(file, content);
            Cct().Pubblica(Configurazione("G-" + content), "1", file, new[] { "AnnoRegistro" }, new object[] { 2024 }, null, null, null, null);
            File.Delete(file);
            errors.Clear();
            return knos.Cs.Uploaded.Single(p => p.Value.Key.FileName == Path.GetFileName(file)).Key;
        }

        [Fact]
        public void LoginAuthenticatesWithTheStoredCredentialsInItalian()
        {
            CLSHM_CCT cct = Cct();
            Assert.True(cct.Login());
            Assert.Equal(knos.Cs.Token, cct.UserIdentity.SecurityToken);
            Assert.Contains("CS basic utente", knos.Cs.Calls);
            Assert.Equal("it", knos.Cs.LastLanguage);
            Assert.Empty(errors);
        }

        [Fact]
        public void LoginRefusedIsReportedAsError1()
        {
            CLSHM_CCT cct = Cct("wrong");
            Assert.False(cct.Login());
            Assert.Equal(new[] { "1 Errore autenticazione: i parametri utilizzati non sono corretti" }, errors);
        }

        [Fact]
        public void PubblicaUploadsTheTypedPdISignedByTheCaller()
        {
            string file = Path.Combine(Path.GetTempPath(), "registro-" + Guid.NewGuid().ToString("N") + ".pdf.p7m");
            CLSHM_CCT cct = Cct();
            // The caller writes the archived document of its id where it is asked, then signs it there.
            cct.GetDocumentoArchiviato += docId => File.WriteAllText(file, "%PDF registro " + docId);
            cct.Firma += docId => File.WriteAllText(file, "p7m " + File.ReadAllText(file));
            bool terminata = false;
            cct.PubblicazioneTerminata += () => terminata = true;

            cct.Pubblica(Configurazione("G-1"), "1", file, new[] { "AnnoRegistro", "CodiceIPA", "DataPrimaRegistrazione", "Testo1" },
                new object[] { 2024, "IPA1", new DateTime(2024, 1, 2), "libro giornale" }, null, null, "2024", "Libro giornale 2024");

            PdI2014DC pdi = Assert.IsType<PdI2014DC>(knos.Cs.LastTypedPdI.PdIBase);
            Assert.Equal(knos.Cs.Token, knos.Cs.LastToken);
            Assert.Equal(2024, pdi.AnnoRegistro);
            Assert.Equal("IPA1", pdi.CodiceIPA);
            Assert.Equal(new DateTime(2024, 1, 2), pdi.DataPrimaRegistrazione);
            Assert.Equal("testo1", pdi.Testo1.Name);
            Assert.Equal(Path.GetFileName(file), pdi.FileName);
            Assert.Equal(PdIFileType.pdf_p7m, pdi.FileType);
            Assert.Equal("p7m %PDF registro 7", Encoding.UTF8.GetString(pdi.FileContent));
            Assert.Equal(HashType.SHA256, pdi.HashType);
            Assert.Equal(64, pdi.HashValue.Length);
            // The id is then recorded in HM38_GAMMADOCMAN on SQL Server (joined, not run here).
            Assert.False(terminata);
            Assert.Single(errors);
            Assert.StartsWith("3 Errore in Pubblica", errors[0]);
        }

        [Fact]
        public void PubblicaOnTheSigningHubLooksUpTheSignerInsteadOfUploading()
        {
            string file = Path.GetTempFileName();
            CLSHM_CCT cct = Cct(tipoFirma: 0);
            bool firma = false;
            cct.Firma += docId => firma = true;
            knos.Cs.Calls.Clear();

            Assert.False(cct.Pubblica(Configurazione("G-2"), "1", file, null, null, null, null, null, null));

            // The signer (CGW2_WEBACCOUNT) and the hub's settings are on SQL Server: not run here.
            Assert.False(firma);
            Assert.Empty(knos.Cs.Calls);
            Assert.Single(errors);
            Assert.StartsWith("2 ", errors[0]);
        }

        [Fact]
        public void GetPubblicationDownloadsThePreservedFileToTemp()
        {
            string id = Preserve("signed 42");
            CLSHM_CCT cct = Cct();
            string path = null;
            Assert.True(cct.GetPubblication(id, ref path));
            Assert.Equal(Path.Combine(Path.GetTempPath(), knos.Cs.Uploaded[id].Key.FileName), path);
            Assert.Equal("signed 42", File.ReadAllText(path));
            Assert.Contains("GetTypedPdI_v2 " + id + " True", knos.Cs.Calls);
            Assert.Empty(errors);
        }

        [Fact]
        public void ImportaWritesTheNewFilesAndKeepsTheExistingOnes()
        {
            string id1 = Preserve("signed 1"), id2 = Preserve("signed 2");
            string folder = Path.Combine(Path.GetTempPath(), "obrilor-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            string file1 = Path.Combine(folder, knos.Cs.Uploaded[id1].Key.FileName), file2 = Path.Combine(folder, knos.Cs.Uploaded[id2].Key.FileName);
            File.WriteAllText(file1, "local");
            CLSHM_CCT cct = Cct();
            cct.DefaultPath = folder;
            List<int> importati = new List<int>();
            cct.ImportazioneEseguita += docId => importati.Add(docId);

            // A PdI never sent (0) stops the import with the service's fault.
            Assert.False(cct.Importa(new[] { id1, id2, "0" }));

            Assert.Equal(new[] { int.Parse(id2) }, importati);
            Assert.Equal("local", File.ReadAllText(file1));
            Assert.Equal("signed 2", File.ReadAllText(file2));
            Assert.Equal(new[] { "6 Errore in Importa: PdI 0 inesistente" }, errors);
        }
    }
}
