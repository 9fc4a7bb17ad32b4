using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using com.solradex.anagrafe.sec.thrift;
using com.solradex.anagrafe.thrift;
using com.solradex.auth.thrift;
using com.solradex.informative;
using com.solradex.upload.thrift;
using com.solradex.xlsupload.thrift;
using DORBERIA;
using LocalServices;
using Thrift.Protocol;
using Xunit;

namespace Thrift.Tests
{
    public class HubClientTests
    {
        private const string Professionista = "RSSMRA80A01H501U";
        private const string Nonce = "SUB01";

        /// <summary>The hub with its registry: the professional's profile as the registry holds it.</summary>
        private static BankLinkHub Hub(out Registry registry)
        {
            var hub = new BankLinkHub(Professionista, Nonce);
            registry = new Registry(hub)
            {
                Profile = new Professionista
                {
                    Ragsoc = "Studio Rossi", EMail = "studio@rossi.it", AggiornatoIl = 86400000L, AttivoTS = true, MaxLicenze = 5, LibereLicenze = 4,
                    Licenze = new List<Licenza> { new Licenza { Pacchetto = "BANKLINK", PacchettoAttivatoIl = 0L, PacchettoScadenzaIl = 86400000L } }
                }
            };
            hub.AddRegistry(registry);
            return hub;
        }

        private static HUBClient Connect(BankLinkHub hub)
        {
            var client = new HUBClient();
            var init = client.Initialize(hub.WriteConfig(), Professionista, Nonce);
            Assert.True(init.Status, init.Message);
            return client;
        }

        [Fact]
        public void Initialize_AuthenticatesAndRefusesAWrongNonce()
        {
            using (var hub = new BankLinkHub(Professionista, Nonce))
            {
                string config = hub.WriteConfig();

                var refused = new HUBClient();
                IBaseOutput no = refused.Initialize(config, Professionista, "ALTRO");
                Assert.False(no.Status);
                Assert.Equal("nonce non valido per " + Professionista, no.Message);
                // a client whose authentication failed calls nothing on the hub
                Assert.Equal("HUBClient non inizializzato", refused.LeggiProfessionista().Message);

                IBaseOutput ok = new HUBClient().Initialize(config, Professionista, Nonce);
                Assert.True(ok.Status, ok.Message);
            }
        }

        [Fact]
        public void Anagrafe_CreateReadAndDeleteACompanyThroughTheGeneratedProcessor()
        {
            Registry registry;
            using (var hub = Hub(out registry))
            {
                HUBClient client = Connect(hub);

                IHUBAziendaOut created = client.CreaAzienda("SIA01", "Rossi srl", "N", "01234567890");
                Assert.True(created.Status, created.Message);
                Assert.Equal(Professionista, registry.LastCrea.CodiceFiscaleOPIva);
                Assert.Equal("01234567890", registry.LastCrea.Azienda.CodiceFiscaleOPIva);
                Assert.Equal("Rossi srl", created.Azienda.RagioneSociale);
                registry.Aziende["SIA01"].Iban = new List<string> { "IT60X0542811101000000123456" };

                IHUBAziendaOut read = client.LeggiAzienda("SIA01");
                Assert.True(read.Status, read.Message);
                Assert.Equal(new[] { "IT60X0542811101000000123456" }, read.Azienda.Iban.Cast<string>());
                Assert.Null(read.Azienda.Licenze);

                IHUBProfessionistaOut prof = client.LeggiProfessionista();
                Assert.True(prof.Status, prof.Message);
                Assert.Equal("Studio Rossi", prof.Professionista.Ragsoc);
                Assert.Equal(4, prof.Professionista.LibereLicenze);
                Assert.Equal(new DateTime(1970, 1, 2).ToString(), prof.Professionista.AggiornatoIl);
                Assert.Equal("SIA01", prof.Professionista.Aziende.Cast<IHUBAzienda>().Single().Sia);
                Assert.Equal("BANKLINK", prof.Professionista.Licenze.Cast<IHUBLicenza>().Single().Pacchetto);

                Assert.True(client.EliminaAzienda("SIA01").Status);
                IHUBAziendaOut gone = client.LeggiAzienda("SIA01");
                Assert.False(gone.Status);
                Assert.Equal("HUB ValidationException: SIA SIA01 sconosciuto", gone.Message);
                Assert.Null(gone.Azienda);
            }
        }

        [Fact]
        public void Licenza_ActivationAndDeactivationReportTheHubsRefusal()
        {
            Registry registry;
            using (var hub = Hub(out registry))
            {
                registry.Profile.LibereLicenze = 0;
                HUBClient client = Connect(hub);
                client.CreaAzienda("SIA02", "Bianchi spa", "N", "09876543210");

                IHUBAziendaOut on = client.AttivaLicenza("SIA02");
                Assert.False(on.Status);
                Assert.Equal("HUB GenericError: nessuna licenza disponibile", on.Message);
                IHUBAziendaOut off = client.DisattivaLicenza("SIA02");
                Assert.False(off.Status);
                Assert.Equal("HUB GenericError: licenza non attiva", off.Message);
            }
        }

        [Fact]
        public void Upload_CbiAndXlsFilesReachTheHubAndItsOutcomeComesBack()
        {
            var hub = new BankLinkHub(Professionista, Nonce);
            com.solradex.upload.thrift.Upload.uploadCbi_args cbi = null;
            com.solradex.xlsupload.thrift.XlsUpload.uploadXls_args xls = null;
            var upload = ServiceListener.Replying(new Dictionary<string, Func<TProtocol, TBase>>
            {
                ["uploadCbi"] = ServiceListener.On<com.solradex.upload.thrift.Upload.uploadCbi_args>(a =>
                {
                    hub.CheckToken(a.SecurityToken);
                    cbi = a;
                    return new com.solradex.upload.thrift.Upload.uploadCbi_result
                    {
                        Success = new List<com.solradex.upload.thrift.Esito> { new com.solradex.upload.thrift.Esito { Msg = "2 record acquisiti", Count = 2 } }
                    };
                })
            });
            var xlsUpload = ServiceListener.Replying(new Dictionary<string, Func<TProtocol, TBase>>
            {
                ["uploadXls"] = ServiceListener.On<com.solradex.xlsupload.thrift.XlsUpload.uploadXls_args>(a =>
                {
                    hub.CheckToken(a.SecurityToken);
                    xls = a;
                    return new com.solradex.xlsupload.thrift.XlsUpload.uploadXls_result
                    {
                        Success = new com.solradex.xlsupload.thrift.Esito { Msg = "guid-1", Count = 3, CausaliDefault = true, DataInizio = "20160601", DataFine = "20160630" }
                    };
                })
            });
            using (hub.Add("upload", upload).Add("xlsupload", xlsUpload))
            {
                HUBClient client = Connect(hub);
                byte[] cbiBytes = Encoding.ASCII.GetBytes(" RH0123456789\r\n EF0123456789\r\n");
                byte[] xlsBytes = { 0xD0, 0xCF, 0x11, 0xE0, 0x00, 0xFF };

                var esito = (HUBEsitoUploadOut)client.UploadCBI(hub.WriteFile("movimenti.cbi", cbiBytes));
                Assert.True(esito.Status, esito.Message);
                Assert.Equal("2 record acquisiti", esito.Message);
                Assert.Equal(2, esito.Count);
                Assert.Equal("movimenti.cbi", cbi.NomeFile);
                Assert.Equal(cbiBytes, cbi.File);

                var esitoXls = (HUBEsitoUploadXlsOut)client.UploadXls(hub.WriteFile("incassi.xls", xlsBytes), "SIA01", "IT60X0542811101000000123456");
                Assert.True(esitoXls.Status, esitoXls.Message);
                Assert.Equal(3, esitoXls.Count);
                Assert.True(esitoXls.CausaliDefault);
                Assert.Equal("20160601", esitoXls.DataInizio);
                Assert.Equal("20160630", esitoXls.DataFine);
                Assert.Equal("guid-1", esitoXls.GuidUpload);
                Assert.Equal(xlsBytes, xls.File);
                Assert.Equal("SIA01", xls.Sia);
                Assert.Equal("IT60X0542811101000000123456", xls.Iban);
            }
        }

        [Fact]
        public void DownloadMovimenti_DecodesTheRecordsAndComunicaElaborazioneAcknowledgesThem()
        {
            var hub = new BankLinkHub(Professionista, Nonce);
            DownloadRequest asked = null;
            AckRequest acked = null;
            var informative = ServiceListener.Replying(new Dictionary<string, Func<TProtocol, TBase>>
            {
                ["download"] = ServiceListener.On<Informative.download_args>(a =>
                {
                    hub.CheckToken(a.SecurityToken);
                    asked = a.Request;
                    var records = new List<com.solradex.informative.Record>
                    {
                        new com.solradex.informative.Record { Id = "1", IdContesto = "C1", Progressivo = "0001", Tipo = "62", Data = "20160603",
                                     Record_ = Convert.ToBase64String(Encoding.UTF8.GetBytes(" 62 accredito più")),
                                     Decoded = new Decoded { RagioneSociale = "Verdi snc", PIVAoCF = "11122233344", Iban = "IT02A", DescrizioneMovimento = "Bonifico" } },
                        new com.solradex.informative.Record { Id = "2", Tipo = "63", Record_ = Convert.ToBase64String(Encoding.UTF8.GetBytes(" 63 info")) }
                    };
                    return new Informative.download_result
                    {
                        Success = new DownloadResponse
                        {
                            IdEstrazione = "EX-42",
                            Estrazioni = new Estrazioni { Estrazione = new List<Estrazione> { new Estrazione { Cbi = new Cbi { Records = new Records { Record = records } } } } }
                        }
                    };
                })
            });
            var upload = ServiceListener.Replying(new Dictionary<string, Func<TProtocol, TBase>>
            {
                ["comunicaElaborazione"] = ServiceListener.On<com.solradex.upload.thrift.Upload.comunicaElaborazione_args>(a =>
                {
                    hub.CheckToken(a.SecurityToken);
                    acked = a.Request;
                    return new com.solradex.upload.thrift.Upload.comunicaElaborazione_result { Success = new AckResponse() };
                })
            });
            using (hub.Add("informative", informative).Add("upload", upload))
            {
                HUBClient client = Connect(hub);

                IHUBDownloadMovimentidOut output = client.DownloadMovimenti("SIA01", "IT02A", "20160601", "20160630", 1);
                Assert.True(output.Status, output.Message);
                Assert.Equal("Download di 2 movimenti eseguito con successo.", output.Message);
                Assert.Equal(Professionista, asked.Utente.Id);
                Assert.Equal(TipoSupporto.CBI, asked.TipoSupporto);
                Assert.Equal(1, (int)asked.TipoDownload);
                Assert.Equal("SIA01", asked.Aziende.Azienda.Single().Sia);
                Assert.Equal(new[] { "IT02A" }, asked.Aziende.Azienda.Single().Conti.Iban);
                Assert.Equal("20160601", asked.Intervallo.DataDa);
                Assert.Equal("20160630", asked.Intervallo.DataA);

                Assert.Equal("EX-42", output.Estrazione.IdEstrazione);
                IHUBRecord[] recs = output.Estrazione.Records.Cast<IHUBRecord>().ToArray();
                Assert.Equal(" 62 accredito più", recs[0].RecordFull);
                Assert.Equal("Verdi snc", recs[0].Decoded.RagioneSociale);
                Assert.Equal("Bonifico", recs[0].Decoded.DescrizioneMovimento);
                Assert.Null(recs[1].Decoded);

                IBaseOutput ack = client.ComunicaElaborazione("EX-42");
                Assert.True(ack.Status, ack.Message);
                Assert.Equal("EX-42", acked.IdEstrazione);
            }
        }

        [Fact]
        public void ExceptionReply_AnUnknownMethodAnsweredByTheProcessorFailsTheCall()
        {
            // The upload port reaches a server that only knows the registry: its generated Processor
            // skips the call's arguments and answers with an exception message.
            using (var hub = new BankLinkHub(Professionista, Nonce))
            {
                hub.Add("upload", new ServiceListener(new AnagrafeSec.Processor(new Registry(hub)).Process));
                HUBClient client = Connect(hub);
                IHUBEsitoUploadOut esito = client.UploadCBI(hub.WriteFile("movimenti.cbi", new byte[] { 1, 2, 3 }));
                Assert.False(esito.Status);
                Assert.Equal("Invalid method name: 'uploadCbi'", esito.Message);
            }
        }
    }
}
