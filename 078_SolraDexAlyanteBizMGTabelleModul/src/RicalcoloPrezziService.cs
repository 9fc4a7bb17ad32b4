using System;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Services;

namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
	/// <summary>
	/// The price and commission lookup of an article (IRicalcoloPrezziService, created by
	/// BizFactory.CreateService): Initialize hands the configuration to the VB6 price reader
	/// CLSMG_LEGGOPRE of the session's COM wrapper, the Recupera/Ricalcola calls run on it and
	/// the Get calls read its results.
	/// </summary>
	public class RicalcoloPrezziService : IRicalcoloPrezziService, IDisposable
	{
		private const string ProgId = "MGBO_LEGGOPRE.CLSMG_LEGGOPRE";

		private readonly string _key = "CLSMG_LEGGOPRE_" + Guid.NewGuid().ToString("N");
		private CLSMG_LEGGOPRE _leggoPre;

		public void Initialize(RicalcoloPrezziServiceConfigurations configs)
		{
			if (configs == null)
			{
				throw new ArgumentNullException("configs");
			}

			Dispose();
			var comWrapper = ComUtility.TakeComWrapper(FrameworkServices.Session);
			var leggoPre = COMWrapper.Wrap<CLSMG_LEGGOPRE>(comWrapper.CreateComObject(ProgId, _key, string.Empty, "ADOConnection"));
			if (leggoPre == null)
			{
				throw new InvalidOperationException("Expected NOT NULL CLSMG_LEGGOPRE");
			}

			leggoPre.Ditta = configs.Ditta;
			leggoPre.TipoPriorita = (EnumTipoPriorita)configs.TipoPriorita;
			leggoPre.DataElaborazione = configs.DataElaborazione;
			leggoPre.InUsoADecorrere = (EnumTipoListino)configs.InUsoADecorrere;
			leggoPre.CodiceArticolo = configs.CodiceArticolo;
			leggoPre.CodiceOpzione = configs.CodiceOpzione;
			leggoPre.NumeroListinoSelezionato = configs.NumeroListinoSelezionato;
			leggoPre.Deposito = configs.Deposito;
			leggoPre.Destinatario = configs.Destinatario;
			leggoPre.Valuta = configs.Valuta;
			leggoPre.TipoCF = (EnumTipoCF)configs.TipoCf;
			leggoPre.CodiceCF = configs.CodiceCF;
			_leggoPre = leggoPre;
		}

		private CLSMG_LEGGOPRE LeggoPre
		{
			get
			{
				if (_leggoPre == null)
				{
					throw new InvalidOperationException("RicalcoloPrezziService is not initialized");
				}
				return _leggoPre;
			}
		}

		public long GetStato()
		{
			return Convert.ToInt64(LeggoPre.Stato);
		}

		public double GetPrezzoLordo()
		{
			return Convert.ToDouble(LeggoPre.PrezzoLordo);
		}

		public double GetSconto1()
		{
			return Convert.ToDouble(LeggoPre.Sconto1);
		}

		public double GetSconto2()
		{
			return Convert.ToDouble(LeggoPre.Sconto2);
		}

		public double GetMaggiorazione1()
		{
			return Convert.ToDouble(LeggoPre.Maggiorazione1);
		}

		public double GetMaggiorazione2()
		{
			return Convert.ToDouble(LeggoPre.Maggiorazione2);
		}

		public double GetMaggiorazioneImporto()
		{
			return Convert.ToDouble(LeggoPre.MaggiorazioneImporto);
		}

		public void RecuperaPrezzoProvvigioni()
		{
			LeggoPre.RecuperaPrezzoProvvigioni();
		}

		public void RecuperaListiniAttiviPerArticolo()
		{
			LeggoPre.RecuperaListiniAttiviPerArticolo();
		}

		public void RicalcolaPrezzoNetto()
		{
			LeggoPre.RicalcolaPrezzoNetto();
		}

		public void RicalcolaPrezzoDaBaseVariantiMoltiplicatori()
		{
			LeggoPre.RicalcolaPrezzoDaBaseVariantiMoltiplicatori();
		}

		public void RecuperaListiniAttiviPerClienteFornitore()
		{
			LeggoPre.RecuperaListiniAttiviPerClienteFornitore();
		}

		/// <summary>
		/// Releases the price reader from the session's COM wrapper.
		/// </summary>
		public void Dispose()
		{
			if (_leggoPre == null)
			{
				return;
			}
			_leggoPre = null;
			ComUtility.TakeComWrapper(FrameworkServices.Session).ReleaseComObject(_key);
		}
	}
}
