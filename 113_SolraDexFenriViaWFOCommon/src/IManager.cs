using System.Collections.Generic;
using System.Xml.Linq;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.FenriVia.WFO.Common
{
	/// <summary>
	/// Interfaccia base usata in WFO per interagire con la logica di dominio.
	/// </summary>
	public interface IManager : IWithTransactionManagement
	{
		/// <summary>
		/// Nome dell'entità gestita dal 'IManager'.
		/// </summary>
		string EntityName { get; }

		/// <summary>
		/// Nome dell'entità base da cui l'entità gestita dal 'IManager'.
		/// Questa proprietà viene usata quando il primario di un 'IManager' è un restringimento 
		/// di una entità base. Esempio 'soggetto' è la root di 'fornitore'.
		/// </summary>
		string RootEntityName { get; }

		/// <summary>
		/// Specifica la classificazione di riferimento per un entità gestita tramite
		/// un 'IManager'. Quando specificata, l'infrastruttura di WFO limita l'accesso ai soli
		/// record che appartengono alla classificazione indicata.
		/// Esempio 'fornitore': nella tabella 'soggetto' i fornitori sono identificati solo
		/// da una riga in 'relazioneDefinitiva' o 'relazioneTemporanea' di tipo 'fornitoreDi', senza
		/// un nuovo restringimento di 'soggetto'.
		/// </summary>
		string Classification { get; }

		/// <summary>
		/// Restituisce 'true' se per i parametri forniti per gestire un comando è necessaria
		/// la modalità COM.
		/// Se questo metodo ritorna 'false', la modalità COM viene disabilitata.
		/// Esempio: il metodo di salvataggio di un documento fa uso di file : passare in modalità
		/// IStream e disporre di un canale COM pone di conseguenza dei problemi di configurazione
		/// 'firewall' e di sicurezza (enroll su machine, etc).
		/// </summary>
		/// <param name="params"></param>
		/// <returns></returns>
		bool ComSupportRequired(IDictionary<string, string> @params);

		/// <summary>
		/// Restituisce l'XML che rappresenta la struttura documentale dell'entità gestita dal type.
		/// </summary>
		/// <returns>Un 'XDocument' che rappresenta la struttura.</returns>
		XDocument GetEntityStructure();

		/// <summary>
		/// Restituisce l'XML che rappresenta l'entità.
		/// </summary>
		/// <param name="key"></param>
		/// <returns>Un 'XDocument' che rappresenta l'entità.</returns>
		XDocument GetEntity(BaseKey key);

		/// <summary>
		/// Restituisce l'XML che rappresenta una list di entità dipendenti da un'entità root.
		/// </summary>
		/// <param name="parentKey"></param>
		/// <param name="attributeName"></param>
		/// <param name="entityName"></param>
		/// <param name="filter"></param>
		/// <param name="pageNum"></param>
		/// <param name="pageSize"></param>
		/// <returns>Un 'XDocument' che rappresenta la lista.</returns>
		XDocument GetEntityList(BaseKey parentKey, string attributeName, string entityName, 
			string filter = null, int pageNum = 0, int pageSize = 0);
		
		/// <summary>
		/// Restituisce gli eventi di applicazione supportati.
		/// </summary>
		/// <returns>Un 'IEnumerable' di 'ApplicationEvent'.</returns>
		IEnumerable<ApplicationEvent> GetApplicationEvents();

		/// <summary>
		/// Gestisci l'evento fornito.
		/// </summary>
		/// <param name="eventName"></param>
		/// <param name="originalEntity"></param>
		/// <param name="jsonModifiedProperties"></param>
		/// <param name="azione"></param>
		/// <param name="actionParams"></param>
		void HandleEvent(string eventName, XDocument originalEntity, string jsonModifiedProperties, string azione, IDictionary<string, object> actionParams);

		/// <summary>
		/// Restituisce i servizi applicativi supportati da un tipo.
		/// </summary>
		/// <returns>Un'enumerazione di servizi applicativi.</returns>
		IEnumerable<ApplicationService> GetApplicationServices();
		
		/// <summary>
		/// Restituisce l'XML che rappresenta la struttura di un attributo (CLOB).
		/// </summary>
		/// <returns>Un 'XDocument' che rappresenta la struttura dell'attributo CLOB per entità e attributo indicatie</returns>
		XDocument GetAttributeStructure(string attributeName);
	}
}
