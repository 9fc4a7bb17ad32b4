using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Shared.Contracts.Configurations;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using System.Collections.Generic;
namespace SolraDex.AlyCE.Shared.Contracts
{
    /// <summary>
	/// Fornisce l'accesso alle informazioni comuni a tutti
	///  i Layer della dell'applicazione.
	/// </summary>
	public interface ISessionDataProvider
	{
		/// <summary>
		/// ottiene l'account utente.
		/// </summary>
		IUserAccount UserAccount { get; }

		/// <summary>
		/// Ottiene l'Id Azienda Corrente.
		/// </summary>
		int IdAziendaCorrente { get; }

		/// <summary>
		/// Ottiene l'azienda corrente.
		/// </summary>
		IAziendaContract AziendaCorrente { get; }

		/// <summary>
		/// Ottiene il Gruppo PDC.
		/// </summary>
		IGruppoPDCContract GruppoPianoDeiConti { get; }

		/// <summary>
		/// Ottiene i parametri di magazzino.
		/// </summary>
		IParametroMagazzinoContract ParametriMagazzino { get; }

		/// <summary>
		/// Ottiene il codice articolo Config
		/// </summary>
		IEnumerable<IConfigArticoloContract> ConfigurazioniArticolo { get; }

		/// <summary>
		/// Ottiene il codice variante Config
		/// </summary>
		IEnumerable<IConfigVarianteContract> ConfigurazioniVariante { get; }
        /// <summary>
        /// Ottiene il SessionStorage.
        /// </summary>
        ISessionStorage Storage { get; }

    }
}
