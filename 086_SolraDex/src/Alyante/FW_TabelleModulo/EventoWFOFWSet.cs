/*
 * Defines a typed EntityCollection of EventoWFOFW entities that can be serialized as a data
 * contract under a fixed contract name and namespace, next to a validations class that declares no
 * rules. Each constructor has an empty body and just forwards its argument to the base collection.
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
	/// Correlazioni Workflow
	///</summary>
	[DataContract(Name = "EventoWFOFWSetDataContract", Namespace = "http://schemas.example/Alyante/2011/10/FW_TabelleModulo")]
	public class EventoWFOFWSet : EntityCollection<EventoWFOFW>
	{
		public EventoWFOFWSet()
			: base()
		{
		}
		
		/// <summary>
		/// The list is handed straight to the base constructor. No filtering or checking happens
		/// here.
		/// </summary>
		public EventoWFOFWSet(List<EventoWFOFW> list)
			: base(list)
		{
		}
		
		// costruttore singola entità
		public EventoWFOFWSet(BaseEntity entity)
			: base(entity)
		{
		}
		
	}
	
	
	/// <summary>
	/// Validations per la classe EventoWFOFWSet.
	///</summary>
	public class EventoWFOFW_Validations
	{
		public EventoWFOFW_Validations()
		{
		}
	}
}
