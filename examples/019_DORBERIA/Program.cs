// Does the part of the VB6 program that calls the COM class DORBERIA.HUBClient: initialise against the hub
// (DORBERIA_config.xml beside DORBERIA.dll when no path is given: 127.0.0.1), read the professional and his
// companies, then download the movements of a company and confirm them.
// Arguments: tax code, customer code (nonce), [SIA], [IBAN], [configuration file].
using System;
using DORBERIA;

static class Program
{
    static void Main(string[] args)
    {
        string cf = args.Length > 0 ? args[0] : "RSSMRA80A01H501U";
        string nonce = args.Length > 1 ? args[1] : "SUB01";
        string sia = args.Length > 2 ? args[2] : "SIA01";
        string iban = args.Length > 3 ? args[3] : "";
        string config = args.Length > 4 ? args[4] : "";

        IBankLinkClient hub = new HUBClient();
        IBaseOutput init = hub.Initialize(config, cf, nonce);
        Console.WriteLine("Initialize: {0} {1}", init.Status, init.Message);
        if (!init.Status)
            return;

        IHUBProfessionistaOut prof = hub.LeggiProfessionista();
        Console.WriteLine("LeggiProfessionista: {0} {1}", prof.Status, prof.Message);
        if (prof.Status)
        {
            Console.WriteLine("  {0} licenze libere {1}/{2}", prof.Professionista.Ragsoc, prof.Professionista.LibereLicenze, prof.Professionista.MaxLicenze);
            foreach (IHUBAzienda a in prof.Professionista.Aziende)
                Console.WriteLine("  azienda {0} {1}", a.Sia, a.RagioneSociale);
        }

        IHUBDownloadMovimentidOut mov = hub.DownloadMovimenti(sia, iban, DateTime.Today.AddDays(-30).ToString("yyyyMMdd"), DateTime.Today.ToString("yyyyMMdd"), 0);
        Console.WriteLine("DownloadMovimenti: {0} {1}", mov.Status, mov.Message);
        if (mov.Status && mov.Estrazione != null)
        {
            foreach (IHUBRecord r in mov.Estrazione.Records)
                Console.WriteLine("  {0} {1} {2}", r.Data, r.Tipo, r.RecordFull);
            IBaseOutput ack = hub.ComunicaElaborazione(mov.Estrazione.IdEstrazione);
            Console.WriteLine("ComunicaElaborazione: {0} {1}", ack.Status, ack.Message);
        }
    }
}
