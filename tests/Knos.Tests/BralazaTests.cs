using System;
using System.Collections.Generic;
using System.IO;
using System.ServiceModel;
using BRALAZA;
using BRALAZA.FEPA_FileTransfer;
using BRALAZA.FEPA_ServizioFEAttiva;
using Xunit;

namespace Knos.Tests
{
    /// <summary>The FE Attiva services on this machine (WCF, basicHttp), on the part's own contracts (the Knos CS ones: KnosCsService).</summary>
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single)]
    internal sealed class AttivaServices : BRALAZA.FEPA_UserAuthentication.IUserAuthentication, IServizioFEAttiva, IFileTransfer
    {
        public readonly List<string> Calls = new List<string>();
        public UploadFEInputDC LastFE;
        public SearchFEInputDC LastSearch;
        public string LastToken;

        public BRALAZA.FEPA_UserAuthentication.AuthenticationOutputDC BasicAuthentication(BRALAZA.FEPA_UserAuthentication.BasicAuthenticationInputDC input)
        {
            throw new NotSupportedException();
        }

        public BRALAZA.FEPA_UserAuthentication.TicketOutputDC GetTicket(BRALAZA.FEPA_UserAuthentication.BaseUserIdentityInputDC identity)
        {
            return new BRALAZA.FEPA_UserAuthentication.TicketOutputDC { Ticket = "T2", ClientIPAddress = "127.0.0.1" };
        }

        public BRALAZA.FEPA_UserAuthentication.AuthenticationOutputDC DigestAuthentication(BRALAZA.FEPA_UserAuthentication.DigestAuthenticationInputDC input)
        {
            Calls.Add("FE digest " + input.Ticket);
            return new BRALAZA.FEPA_UserAuthentication.AuthenticationOutputDC
            {
                UserIdentity = new BRALAZA.FEPA_UserAuthentication.UserIdentityDC { SecurityToken = "fe-token" },
                ServiceInfo = new ServiceInfoDC { ServiceVersion = "3.0" }
            };
        }

        public GetFEOutputDC GetFE(UserIdentityInputDC identity, int idFattura)
        {
            if (idFattura < 0)
                throw new FaultException("Fattura inesistente");
            return new GetFEOutputDC
            {
                InfoFE = new InfoFEDC
                {
                    IdFattura = idFattura, IdStatus = 4904, StatusName = "Consegnata", FileName = "IT01_9.xml.p7m",
                    ElencoMessaggiSdI = new[] { new MessaggioSdIDC { IdObject = 90, FileList = new[] { new FileInfoDC(), new FileInfoDC { FileName = "IT01_9_RC_001.xml" } } } }
                }
            };
        }

        public SearchFEOutputDC SearchFE(UserIdentityInputDC identity, SearchFEInputDC input)
        {
            LastSearch = input;
            return new SearchFEOutputDC
            {
                PageCount = 1,
                ElencoInfoFE = new[] { new InfoFEDC { IdFattura = 31, StatusName = "Inviata", FileName = "IT01_31.xml.p7m", DataOraSpedizioneSdI = new DateTime(2024, 5, 6) }, new InfoFEDC { IdFattura = 32 } }
            };
        }

        public UploadFEOutputDC UploadFE(UserIdentityInputDC identity, UploadFEInputDC input)
        {
            LastToken = identity.SecurityToken;
            LastFE = input;
            return new UploadFEOutputDC { IdFattura = 88 };
        }

        public DownloadFileOutputDC DownloadFile(UserIdentityInputDC identity, DownloadFileInputDC input)
        {
            Calls.Add("download " + input.IdObject + " " + input.IdDoc);
            return new DownloadFileOutputDC { File = System.Text.Encoding.UTF8.GetBytes("file " + input.IdObject) };
        }
    }

    public sealed class AttivaFixture : IDisposable
    {
        internal readonly AttivaServices Services = new AttivaServices();
        internal readonly KnosCsService Cs = new KnosCsService();
        public readonly string ConfigXml;
        private readonly List<LocalService> hosts = new List<LocalService>();

        public AttivaFixture()
        {
            string url = LocalService.FreeBaseAddress();
            string[][] endpoints =
            {
                new[] { "OBRILOR.UserAuthentication.IUserAuthentication", "/cs/auth" },
                new[] { "OBRILOR.FileTransfer.IFileTransfer", "/cs/file" },
                new[] { "OBRILOR.ServizioCS.IServizioCS", "/cs/servizio" },
                new[] { "BRALAZA.FEPA_UserAuthentication.IUserAuthentication", "/fe/auth" },
                new[] { "BRALAZA.FEPA_ServizioFEAttiva.IServizioFEAttiva", "/fe/servizio" },
                new[] { "BRALAZA.FEPA_FileTransfer.IFileTransfer", "/fe/file" },
            };
            string[] names = { "httpEndpoint_IUserAuthentication", "httpMTOMEndpoint_IFileTransfer", "httpEndpoint_IServizioCS", "httpEndpoint_IUserAuthentication", "httpEndpoint_IServizioFEAttiva", "httpMTOMEndpoint_IFileTransfer" };
            string cs = "", fe = "";
            for (int i = 0; i < endpoints.Length; i++)
            {
                Type contract = (i < 3 ? typeof(OBRILOR.CLSHM_CCT) : typeof(PELLATEC_CSCWS)).Assembly.GetType(endpoints[i][0]);
                hosts.Add(new LocalService(i < 3 ? (object)Cs : Services, contract, new BasicHttpBinding(), url, endpoints[i][1]));
                string endpoint = "<endpoint name=\"" + names[i] + "\" address=\"" + url + endpoints[i][1] + "\" binding=\"basicHttpBinding\" contract=\"" + endpoints[i][0] + "\" />";
                if (i < 3) cs += endpoint; else fe += endpoint;
            }
            ConfigXml = "<?xml version=\"1.0\" encoding=\"utf-8\"?><configuration><system.serviceModel><client>{0}</client></system.serviceModel></configuration>";
            CsConfig = String.Format(ConfigXml, cs);
            FeConfig = String.Format(ConfigXml, fe);
        }

        public string CsConfig { get; private set; }
        public string FeConfig { get; private set; }

        public void Dispose()
        {
            hosts.ForEach(h => h.Dispose());
        }
    }

    [Collection("Bralaza")]
    public class BralazaTests : IClassFixture<AttivaFixture>
    {
        private readonly AttivaFixture knos;

        public BralazaTests(AttivaFixture knos)
        {
            this.knos = knos;
        }

        private PELLATEC_CSCWS Csc(string user = "utente")
        {
            PELLATEC_CSCWS csc = new PELLATEC_CSCWS { ConfigXML = knos.CsConfig, Username = user, Password = "pwd" };
            string version = null, token = null, error = null;
            csc.Login(ref version, ref token, ref error);
            return csc;
        }

        private PELLATEC_FEPAWS Fepa()
        {
            PELLATEC_FEPAWS fepa = new PELLATEC_FEPAWS { ConfigXML = knos.FeConfig, Username = "utente", Password = "pwd" };
            string version = null, token = null, error = null;
            fepa.Login(ref version, ref token, ref error);
            Assert.Null(error);
            Assert.Equal("fe-token", token);
            return fepa;
        }

        [Fact]
        public void CscLoginSendsTheDigestOfTheTicket()
        {
            PELLATEC_CSCWS csc = new PELLATEC_CSCWS { ConfigXML = knos.CsConfig, Username = "utente", Password = "pwd" };
            string version = null, token = null, error = null;
            csc.Login(ref version, ref token, ref error);
            Assert.Null(error);
            Assert.Equal(knos.Cs.Token, token);
            Assert.Equal("2.1", version);
            Assert.Contains("CS digest " + knos.Cs.Ticket + " 40", knos.Cs.Calls);
        }

        [Fact]
        public void CscLoginFaultComesBackInError()
        {
            PELLATEC_CSCWS csc = new PELLATEC_CSCWS { ConfigXML = knos.CsConfig, Username = "altro", Password = "pwd" };
            string version = null, token = null, error = null;
            csc.Login(ref version, ref token, ref error);
            Assert.Null(token);
            Assert.StartsWith("Code: ", error);
        }

        [Fact]
        public void CscInvioFileUploadsThePdIWithItsHash()
        {
            PELLATEC_CSCWS csc = Csc();
            string file = Path.GetTempFileName();
            File.WriteAllText(file, "<Fattura/>");
            int id = 0;
            string error = null;
            csc.InvioFile(file, "IT0123456789_00001.xml", "xml", new DateTime(2024, 1, 31), "A", "7", 2024,
                "IT", "0123456789", "0123456789", "Azienda", "", "", "IT", "111", "111", "Produttore", "", "",
                "IT", "222", "222", "Cliente", "", "", "D", ref id, ref error);
            Assert.Null(error);
            Assert.Equal(knos.Cs.Token, knos.Cs.LastToken);
            Assert.Equal(1001, knos.Cs.LastPdI.DatiDocumento.IdTipoDocumento);
            Assert.Equal("7", knos.Cs.LastPdI.DatiDocumento.AdditionalStringParameters["NumeroDocumento"]);
            Assert.Equal(64, knos.Cs.LastPdI.DatiDocumento.HashValue.Length);
            Assert.Equal("Cliente", knos.Cs.LastPdI.SoggettoDestinazione.Denominazione);

            // The id given is the one StatoFile reads the state of.
            int idStato = 0;
            string stato = null;
            DateTime changed = DateTime.MinValue;
            csc.StatoFile(id, ref idStato, ref stato, ref changed, ref error);
            Assert.Null(error);
            Assert.Equal(3, idStato);
            Assert.Equal("Conservato", stato);
            Assert.Equal(DateTime.Today, changed.Date);
        }

        [Fact]
        public void CscStatoFileOfAPdINeverSentComesBackInError()
        {
            PELLATEC_CSCWS csc = Csc();
            int idStato = 0;
            string stato = null, error = null;
            DateTime changed = DateTime.MinValue;
            csc.StatoFile(-1, ref idStato, ref stato, ref changed, ref error);
            Assert.Null(stato);
            Assert.StartsWith("Code: ", error);
            Assert.Contains("PdI -1 inesistente", error);
        }

        [Fact]
        public void FepaInvioFileUploadsTheInvoice()
        {
            PELLATEC_FEPAWS fepa = Fepa();
            string file = Path.GetTempFileName();
            File.WriteAllText(file, "<FatturaPA/>");
            int id = 0;
            string error = null;
            fepa.InvioFile(file, "IT01_88.xml", "nota", ref id, ref error);
            Assert.Null(error);
            Assert.Equal(88, id);
            Assert.Equal("fe-token", knos.Services.LastToken);
            Assert.Equal("IT01_88.xml", knos.Services.LastFE.UserFileName);
            Assert.Equal("<FatturaPA/>", System.Text.Encoding.UTF8.GetString(knos.Services.LastFE.File));
        }

        [Fact]
        public void FepaInfoFatturaReadsTheStateAndTheSignedFile()
        {
            PELLATEC_FEPAWS fepa = Fepa();
            string stato = null, nome = null, error = null;
            byte[] signed = null;
            fepa.InfoFattura(9, ref stato, ref nome, ref error, 1, ref signed);
            Assert.Null(error);
            Assert.Equal("Consegnata", stato);
            Assert.Equal("IT01_9.xml", nome);
            Assert.Equal("file 9", System.Text.Encoding.UTF8.GetString(signed));
        }

        [Fact]
        public void FepaInfoFatturaFaultComesBackInError()
        {
            PELLATEC_FEPAWS fepa = Fepa();
            string stato = null, nome = null, error = null;
            byte[] signed = null;
            fepa.InfoFattura(-1, ref stato, ref nome, ref error, 0, ref signed);
            Assert.StartsWith("Code: ", error);
        }

        [Fact]
        public void FepaRecuperaDatiFileWSSearchesByFileName()
        {
            PELLATEC_FEPAWS fepa = Fepa();
            int id = 0;
            string stato = null, nome = null, data = null, error = null;
            fepa.RecuperaDatiFileWS("IT01_31.xml", ref id, ref stato, ref nome, ref data, ref error);
            Assert.Null(error);
            Assert.Equal(31, id);
            Assert.Equal("IT01_31.xml", nome);
            Assert.Equal("IT01_31.xml", knos.Services.LastSearch.SearchExpression.SearchClause.Args[0].ArgValue is SearchClauseDC inner ? inner.Args[1].ArgValue : null);
        }

        [Fact]
        public void FepaRecuperaAggiornamentiListsTheChangedInvoices()
        {
            PELLATEC_FEPAWS fepa = Fepa();
            int[] ids = null;
            int count = 0;
            string error = null;
            fepa.RecuperaAggiornamenti(new DateTime(2024, 5, 1), ref ids, ref count, ref error);
            Assert.Null(error);
            Assert.Equal(new[] { 31, 32 }, ids);
            Assert.Equal(2, count);
        }

        [Fact]
        public void FepaLeggiMessaggiSDISavesEachMessage()
        {
            PELLATEC_FEPAWS fepa = Fepa();
            string folder = Path.Combine(Path.GetTempPath(), "bralaza-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            string error = null;
            fepa.LeggiMessaggiSDI(9, folder, ref error);
            Assert.Null(error);
            Assert.Equal("file 90", File.ReadAllText(Path.Combine(folder, "IT01_9_RC_001.xml")));
            Assert.Contains("download 90 2", knos.Services.Calls);
        }
    }

    [CollectionDefinition("Bralaza", DisableParallelization = true)]
    public class BralazaCollection { }
}
