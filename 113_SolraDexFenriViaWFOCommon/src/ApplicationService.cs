using System.Collections.Generic;
using System.Linq;
using System;

namespace SolraDex.FenriVia.WFO.Common
{
	/// <summary>
	/// Rappresenta un servizio esposto da un 'IManager'.
	/// </summary>
	public class ApplicationService
	{
		/// <summary>
		/// Nome del servizio. Deve essere univoco per 'IManager'.
		/// </summary>
		public string Name 
		{
			get; set;
		}

		/// <summary>
		/// Entità a cui si riferisce il servizio. Corrisponde al primario di 'IManager'.
		/// </summary>
		public string EntityName
		{
			get; set;
		}

		/// <summary>
		/// Indirizzo servizio, in forma Nome tabella-nome metodo.
		/// </summary>
		public string Url
		{
			get; set;
		}

		/// <summary>
		/// True se il servizio è abilitato per handling in modalità batch.
		/// </summary>
		public bool Batch 
		{
			get; set;
		}

		/// <summary>
		/// True se il servizio invia eventi di applicazione.
		/// </summary>
		public bool SendEvents { get; set; }

		/// <summary>
		/// Elenco di parametri in input.
		/// </summary>
		public IEnumerable<ServiceParameter> InputParameters
		{
			get; set;
		}

		/// <summary>
		/// Elenco di parametri in output.
		/// </summary>
		public IEnumerable<ServiceParameter> OutputParameters
		{
			get; set;
		}

		/// <summary>
		/// Costruttore.
		/// </summary>
		/// <param name="name"></param>
		/// <param name="entityName"></param>
		/// <param name="url"></param>
		/// <param name="batch"></param>
		/// <param name="sendEvents"></param>
		/// <param name="inputParameters"></param>
		/// <param name="outputParameters"></param>
		public ApplicationService(string name, string entityName, string url, bool batch, bool sendEvents,
			IEnumerable<ServiceParameter> inputParameters, IEnumerable<ServiceParameter> outputParameters)
			: this(name, entityName, url, batch, sendEvents, inputParameters)
		{
			// After the chained constructors run, OutputParameters is still the empty list, so the
			// check passes and the given value is assigned as is, null included.
			if(OutputParameters != null && OutputParameters.Count() == 0)
			{
				OutputParameters = outputParameters;
			}
		}

		/// <summary>
		/// Costruttore.
		/// </summary>
		/// <param name="name"></param>
		/// <param name="entityName"></param>
		/// <param name="url"></param>
		/// <param name="batch"></param>
		/// <param name="sendEvents"></param>
		/// <param name="inputParameters"></param>
		public ApplicationService(string name, string entityName, string url, bool batch, bool sendEvents,
			IEnumerable<ServiceParameter> inputParameters)
			: this(name, entityName, url, batch, sendEvents)
		{
			// The chained constructor leaves InputParameters as an empty list, so the given
			// sequence always replaces it, even when it is null.
			if(InputParameters != null && InputParameters.Count() == 0)
			{
				InputParameters = inputParameters;
			}
		}

		/// <summary>
		/// Costruttore.
		/// </summary>
		/// <param name="name"></param>
		/// <param name="entityName"></param>
		/// <param name="url"></param>
		/// <param name="batch"></param>
		/// <param name="sendEvents"></param>
		public ApplicationService(string name, string entityName, string url, bool batch, bool sendEvents)
		{
			// EntityName is not checked and may be null or empty; only name and url are required.
			if(string.IsNullOrEmpty(name))
			{
				throw new ArgumentNullException("name");
			}

			if(string.IsNullOrEmpty(url))
			{
				throw new ArgumentNullException("url");
			}

			Name = name;
			EntityName = entityName;
			Url = url;
			Batch = batch;
			SendEvents = sendEvents;

			// No constructor runs before this one, so both lists are always null here and always
			// start as empty lists.
			if(InputParameters == null)
			{
				InputParameters = new List<ServiceParameter>();
			}

			if(OutputParameters == null)
			{
				OutputParameters = new List<ServiceParameter>();
			}
		}

		/// <summary>
		/// Rappresenta l'istanza corrente come 'string'.
		/// </summary>
		/// <returns>Una stringa che rappresenta l'istanza corrente.</returns>
		public override string ToString()
		{
			// Parameters are joined with ", " inside the same line, e.g. "Input Parameters: Name:
			// a, Type: int, Required: False".
			return string.Format("Name: {0}, EntityName: {1}, Url: {2}, Batch: {3}, SendEvents: {4}, Input Parameters: {5}, Output Parameters: {6}",
				Name, EntityName, Url, Batch, SendEvents,
				string.Join(", ", InputParameters.Select(i => i.ToString())),
				string.Join(", ", OutputParameters.Select(o => o.ToString())));
		}
	}
}
