/*
 * Follows the same pattern for LogEventoGestionaleFW entities: a data-contract-serializable
 * EntityCollection whose three constructors (empty, from a list, from one entity) delegate
 * entirely to the base, alongside a validations class with only an empty constructor.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Modeling;
using SolraDex.AlyCE.DomainModel.Query;
using SolraDex.AlyCE.DomainModel.ServiceModel.Queries;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Contracts.Messages.DataHandling;


namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// Log Eventi Gestionale Framework
	///</summary>
	[DataContract(Name = "LogEventoGestionaleFWSetDataContract", Namespace = "http://schemas.example/Alyante/2011/10/FW_TabelleModulo")]
	public class LogEventoGestionaleFWSet : EntityCollection<LogEventoGestionaleFW>
	{
		public LogEventoGestionaleFWSet()
			: base()
		{
		}
		
		/// <summary>
		/// The parameter is typed to LogEventoGestionaleFW. The single-entity constructor below
		/// accepts any BaseEntity and passes it to the base unchanged.
		/// </summary>
		public LogEventoGestionaleFWSet(List<LogEventoGestionaleFW> list)
			: base(list)
		{
		}
		
		// costruttore singola entità
		public LogEventoGestionaleFWSet(BaseEntity entity)
			: base(entity)
		{
		}
		
	}
	
	
	/// <summary>
	/// Validations per la classe LogEventoGestionaleFWSet.
	///</summary>
	public class LogEventoGestionaleFW_Validations
	{
		public LogEventoGestionaleFW_Validations()
		{
		}
	}
}
