// Does the part of the VB6 program that calls the COM class DORBERIA.HUBClient, against the local stand-in of the
// BankLink hub (stubs/LocalServices/BankLinkHub.cs), started on the ports of the DORBERIA_config.xml in use (beside
// DORBERIA.dll when no path is given: 127.0.0.1:9190-9194) for the professional and nonce given: initialise (and once
// with a wrong nonce), create a company and give it a licence, read the professional, send a CBI file of movements,
// download them and confirm the extraction.
// Arguments: tax code, customer code (nonce), [SIA], [IBAN], [configuration file], [amount ...].
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using com.solradex.anagrafe.thrift;
using DORBERIA;
using LocalServices;

static class Program
{
    static void Main(string[] args)
    {
        string cf = args.Length > 0 ? args[0] : "RSSMRA80A01H501U";
        string nonce = args.Length > 1 ? args[1] : "SUB01";
        string sia = args.Length > 2 ? args[2] : "SIA01";
        string iban = args.Length > 3 ? args[3] : "IT60X0542811101000000123456";
        string config = args.Length > 4 && args[4] != "" ? args[4] : Path.Combine(Path.GetDirectoryName(typeof(HUBClient).Assembly.Location), "DORBERIA_config.xml");
        string[] amounts = args.Length > 5 ? args.Skip(5).ToArray() : new[] { "150,00", "42,50" };

        using (var hub = new BankLinkHub(cf, nonce, config))
        {
            long now = (long)(DateTime.UtcNow - new DateTime(1970, 1, 1)).TotalMilliseconds;
            hub.AddRegistry(new Registry(hub)
            {
                Profile = new Professionista
                {
                    Ragsoc = "Studio " + cf.Substring(0, 3), EMail = "studio@example.it", AggiornatoIl = now, AttivoTS = true, MaxLicenze = 5, LibereLicenze = 5,
                    Licenze = new System.Collections.Generic.List<Licenza> { new Licenza { Pacchetto = "BANKLINK", PacchettoAttivatoIl = now, PacchettoScadenzaIl = now + 365L * 86400000L } }
                }
            });
            hub.AddMovements();

            Console.WriteLine("Initialize with a wrong nonce: " + new HUBClient().Initialize(config, cf, nonce + "X").Message);
            IBankLinkClient client = new HUBClient();
            IBaseOutput init = client.Initialize(config, cf, nonce);
            Console.WriteLine("Initialize: {0} {1}", init.Status, init.Message);
            if (!init.Status)
                return;

            IHUBAziendaOut created = client.CreaAzienda(sia, "Azienda " + sia, "N", "01234567890");
            Console.WriteLine("CreaAzienda: {0} {1}", created.Status, created.Message);
            IHUBAziendaOut licensed = client.AttivaLicenza(sia);
            Console.WriteLine("AttivaLicenza: {0} {1}", licensed.Status, licensed.Message);
            IHUBProfessionistaOut prof = client.LeggiProfessionista();
            Console.WriteLine("LeggiProfessionista: {0} {1}", prof.Status, prof.Message);
            if (prof.Status)
            {
                Console.WriteLine("  {0} licenze libere {1}/{2}", prof.Professionista.Ragsoc, prof.Professionista.LibereLicenze, prof.Professionista.MaxLicenze);
                foreach (IHUBAzienda a in prof.Professionista.Aziende)
                    Console.WriteLine("  azienda {0} {1}", a.Sia, a.RagioneSociale);
            }

            // A CBI statement of the account: one movement record (62) per amount.
            string cbi = Path.Combine(Path.GetTempPath(), "movimenti-" + sia + ".cbi");
            File.WriteAllLines(cbi, new[] { " RH" + sia + iban }.Concat(amounts.Select((a, i) => " 62" + (i + 1).ToString("0000000") + DateTime.Today.ToString("ddMMyy") + "C" + a.PadLeft(15, '0'))).Concat(new[] { " EF" + sia }));
            IHUBEsitoUploadOut sent = client.UploadCBI(cbi);
            Console.WriteLine("UploadCBI: {0} {1}", sent.Status, sent.Message);
            File.Delete(cbi);

            for (int round = 0; round < 2; round++)
            {
                IHUBDownloadMovimentidOut mov = client.DownloadMovimenti(sia, iban, DateTime.Today.AddDays(-30).ToString("yyyyMMdd"), DateTime.Today.ToString("yyyyMMdd"), 0);
                Console.WriteLine("DownloadMovimenti: {0} {1}", mov.Status, mov.Message);
                if (mov.Status && mov.Estrazione != null && mov.Estrazione.Records.Cast<IHUBRecord>().Any())
                {
                    foreach (IHUBRecord r in mov.Estrazione.Records)
                        Console.WriteLine("  {0} {1} {2}", r.Data, r.Tipo, r.RecordFull);
                    IBaseOutput ack = client.ComunicaElaborazione(mov.Estrazione.IdEstrazione);
                    Console.WriteLine("ComunicaElaborazione {0}: {1} {2}", mov.Estrazione.IdEstrazione, ack.Status, ack.Message);
                }
            }
        }
    }
}
