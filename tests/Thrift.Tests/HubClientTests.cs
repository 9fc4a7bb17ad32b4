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
using Thrift.Protocol;
using Xunit;

namespace Thrift.Tests
{
    /// <summary>The registry side of the hub, served through AnagrafeSec.Processor.</summary>
    internal sealed class Registry : AnagrafeSec.Iface
    {
        public readonly Dictionary<string, com.solradex.anagrafe.thrift.Azienda> Aziende = new Dictionary<string, com.solradex.anagrafe.thrift.Azienda>();
        public CFAzienda LastCrea;

        private com.solradex.anagrafe.thrift.Azienda Find(SecurityToken token, CFSia param)
        {
            HubFixture.CheckToken(token);
            com.solradex.anagrafe.thrift.Azienda a;
            if (param.CodiceFiscaleOPIva != HubFixture.Professionista || !Aziende.TryGetValue(param.Sia, out a))
                throw new com.solradex.anagrafe.thrift.ValidationException { Code = "E01", Message = "SIA " + param.Sia + " sconosciuto" };
            return a;
        }

        public Professionista leggi(SecurityToken token, string cf)
        {
            HubFixture.CheckToken(token);
            return new Professionista
            {
                CodiceFiscaleOPiva = cf, Ragsoc = "Studio Rossi", EMail = "studio@rossi.it", SubId = HubFixture.Nonce,
                AggiornatoIl = 86400000L, AttivoTS = true, MaxLicenze = 5, LibereLicenze = 4,
                Licenze = new List<Licenza> { new Licenza { Pacchetto = "BANKLINK", PacchettoAttivatoIl = 0L, PacchettoScadenzaIl = 86400000L } },
                Aziende = Aziende.Values.ToList()
            };
        }

        public com.solradex.anagrafe.thrift.Azienda creaAzienda(SecurityToken token, CFAzienda param)
        {
            HubFixture.CheckToken(token);
            LastCrea = param;
            var a = new com.solradex.anagrafe.thrift.Azienda
            {
                CodiceFiscaleOPIva = param.Azienda.CodiceFiscaleOPIva, RagioneSociale = param.Azienda.RagioneSociale,
                Sia = param.Azienda.Sia, TipoSia = param.Azienda.TipoSia, AggiornatoIl = 0L, UltimaLettura = 0L,
                Iban = new List<string> { "IT60X0542811101000000123456" }
            };
            Aziende[a.Sia] = a;
            return a;
        }

        public com.solradex.anagrafe.thrift.Azienda leggiAzienda(SecurityToken token, CFSia param)
        {
            return Find(token, param);
        }

        public com.solradex.anagrafe.thrift.Azienda eliminaAzienda(SecurityToken token, CFSia param)
        {
            var a = Find(token, param);
            Aziende.Remove(param.Sia);
            return a;
        }

        public com.solradex.anagrafe.thrift.Azienda attivaLicenza(SecurityToken token, CFSia param)
        {
            Find(token, param);
            throw new com.solradex.anagrafe.thrift.GenericError { Code = "L01", Message = "nessuna licenza disponibile" };
        }

        public com.solradex.anagrafe.thrift.Azienda disattivaLicenza(SecurityToken token, CFSia param)
        {
            Find(token, param);
            throw new com.solradex.anagrafe.thrift.GenericError { Code = "L02", Message = "licenza non attiva" };
        }

        public string crea(SecurityToken token, CreaProfessionista elemento) { throw new NotSupportedException(); }
        public string elimina(SecurityToken token, string cf) { throw new NotSupportedException(); }
        public Professionista aggiungiLicenza(SecurityToken token, string cf, Licenza licenza) { throw new NotSupportedException(); }
        public string valida(SecurityToken token, string cf, string sia) { throw new NotSupportedException(); }
        public List<Professionista> elencoSoggetti(SecurityToken token, long scadenzaIl) { throw new NotSupportedException(); }
        public List<Professionista> elencoSoggettiAttiviSolbero(SecurityToken token) { throw new NotSupportedException(); }
        public List<Professionista> elencoSoggettiNonAttiviSolbero(SecurityToken token) { throw new NotSupportedException(); }
        public string asXML(SecurityToken token, string xml) { throw new NotSupportedException(); }
        public List<string> findAllActive(SecurityToken token) { throw new NotSupportedException(); }
        public void updateLastRead(SecurityToken token, string sia) { throw new NotSupportedException(); }
    }

    public class HubClientTests
    {
        private static ServiceListener Anagrafe(Registry registry)
        {
            var processor = new AnagrafeSec.Processor(registry);
            return new ServiceListener(processor.Process);
        }

        [Fact]
        public void Initialize_AuthenticatesAndRefusesAWrongNonce()
        {
            using (var hub = new HubFixture())
            {
                string config = hub.WriteConfig();

                var refused = new HUBClient();
                IBaseOutput no = refused.Initialize(config, HubFixture.Professionista, "ALTRO");
                Assert.False(no.Status);
                Assert.Equal("nonce non valido per " + HubFixture.Professionista, no.Message);
                // a client whose authentication failed calls nothing on the hub
                Assert.Equal("HUBClient non inizializzato", refused.LeggiProfessionista().Message);

                IBaseOutput ok = new HUBClient().Initialize(config, HubFixture.Professionista, HubFixture.Nonce);
                Assert.True(ok.Status, ok.Message);
            }
        }

        [Fact]
        public void Anagrafe_CreateReadAndDeleteACompanyThroughTheGeneratedProcessor()
        {
            var registry = new Registry();
            using (var hub = new HubFixture().Add("anagrafe", Anagrafe(registry)))
            {
                HUBClient client = hub.Connect();

                IHUBAziendaOut created = client.CreaAzienda("SIA01", "Rossi srl", "N", "01234567890");
                Assert.True(created.Status, created.Message);
                Assert.Equal(HubFixture.Professionista, registry.LastCrea.CodiceFiscaleOPIva);
                Assert.Equal("01234567890", registry.LastCrea.Azienda.CodiceFiscaleOPIva);
                Assert.Equal("Rossi srl", created.Azienda.RagioneSociale);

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
            var registry = new Registry();
            using (var hub = new HubFixture().Add("anagrafe", Anagrafe(registry)))
            {
                HUBClient client = hub.Connect();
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
            com.solradex.upload.thrift.Upload.uploadCbi_args cbi = null;
            com.solradex.xlsupload.thrift.XlsUpload.uploadXls_args xls = null;
            var upload = ServiceListener.Replying(new Dictionary<string, Func<TProtocol, TBase>>
            {
                ["uploadCbi"] = ServiceListener.On<com.solradex.upload.thrift.Upload.uploadCbi_args>(a =>
                {
                    HubFixture.CheckToken(a.SecurityToken);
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
                    HubFixture.CheckToken(a.SecurityToken);
                    xls = a;
                    return new com.solradex.xlsupload.thrift.XlsUpload.uploadXls_result
                    {
                        Success = new com.solradex.xlsupload.thrift.Esito { Msg = "guid-1", Count = 3, CausaliDefault = true, DataInizio = "20160601", DataFine = "20160630" }
                    };
                })
            });
            using (var hub = new HubFixture().Add("upload", upload).Add("xlsupload", xlsUpload))
            {
                HUBClient client = hub.Connect();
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
            DownloadRequest asked = null;
            AckRequest acked = null;
            var informative = ServiceListener.Replying(new Dictionary<string, Func<TProtocol, TBase>>
            {
                ["download"] = ServiceListener.On<Informative.download_args>(a =>
                {
                    HubFixture.CheckToken(a.SecurityToken);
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
                    HubFixture.CheckToken(a.SecurityToken);
                    acked = a.Request;
                    return new com.solradex.upload.thrift.Upload.comunicaElaborazione_result { Success = new AckResponse() };
                })
            });
            using (var hub = new HubFixture().Add("informative", informative).Add("upload", upload))
            {
                HUBClient client = hub.Connect();

                IHUBDownloadMovimentidOut output = client.DownloadMovimenti("SIA01", "IT02A", "20160601", "20160630", 1);
                Assert.True(output.Status, output.Message);
                Assert.Equal("Download di 2 movimenti eseguito con successo.", output.Message);
                Assert.Equal(HubFixture.Professionista, asked.Utente.Id);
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
            using (var hub = new HubFixture().Add("upload", Anagrafe(new Registry())))
            {
                HUBClient client = hub.Connect();
                IHUBEsitoUploadOut esito = client.UploadCBI(hub.WriteFile("movimenti.cbi", new byte[] { 1, 2, 3 }));
                Assert.False(esito.Status);
                Assert.Equal("Invalid method name: 'uploadCbi'", esito.Message);
            }
        }
    }
}
