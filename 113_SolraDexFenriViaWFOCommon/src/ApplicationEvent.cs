using System;

namespace SolraDex.FenriVia.WFO.Common
{
	/// <summary>
	/// Rappresenta un evento che può essere definito per un 'IManager'.
	/// </summary>
	public class ApplicationEvent
	{
		/// <summary>
		/// Nome evento. Deve essere univoco a livello di 'IManager'.
		/// </summary>
		public string EventName
		{
			get; set;
		}

		/// <summary>
		/// Nome entità. Corrisponde 'EntityName' primario di 'IManager' a cui si riferisce l'evento.
		/// </summary>
		public string EntityName 
		{
			get; set;
		}

		/// <summary>
		/// Costruttore.
		/// </summary>
		/// <param name="eventName"></param>
		/// <param name="entityName"></param>
		public ApplicationEvent(string eventName, string entityName)
		{
			// Empty strings are rejected like null, so both names always hold text once
			// constructed.
			if(string.IsNullOrEmpty(eventName))
			{
				throw new ArgumentNullException("eventName");
			}

			if(string.IsNullOrEmpty(entityName))
			{
				throw new ArgumentNullException("entityName");
			}

			// Both setters are public, so the non-empty rule holds only at construction time.
			EventName = eventName;
			EntityName = entityName;
		}

		/// <summary>
		/// Rappresenta l'istanza corrente come 'string'.
		/// </summary>
		/// <returns>Una stringa che rappresenta l'istanza corrente.</returns>
		public override string ToString()
		{
			return string.Format("EventName: {0}, EntityName: {1}",
				EventName, EntityName);
		}
	}
}
