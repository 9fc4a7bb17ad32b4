using System;

namespace SolraDex.FenriVia.WFO.Common
{
	/// <summary>
	/// Incapsula un parametro di input o di output per un servizio esposto da un 'IManager'.
	/// </summary>
	public class ServiceParameter
	{
		/// <summary>
		/// Nome parametro.
		/// </summary>
		public string Name 
		{
			get; set;
		}
	
		/// <summary>
		/// Tipo del parametro.
		/// </summary>
		public string Type 
		{
			get; set;
		}

		/// <summary>
		/// True se il parametro è obbligatorio.
		/// </summary>
		public bool Required
		{
			get; set;
		}
	
		/// <summary>
		/// Costruttore.
		/// </summary>
		/// <param name="name"></param>
		/// <param name="type"></param>
		/// <param name="required"></param>
		public ServiceParameter(string name, string type, bool required = false)
		{
			// Empty strings are rejected as well as null, so Name and Type always hold text after
			// construction.
			if(string.IsNullOrEmpty(name))
			{
				throw new ArgumentNullException("name");
			}

			if(string.IsNullOrEmpty(type))
			{
				throw new ArgumentNullException("type");
			}

			Name = name;
			Type = type;
			// If required is not given, the parameter is optional.
			Required = required;
		}

		/// <summary>
		/// Rappresenta l'istanza corrente in formato 'string'.
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			// Required is a bool, so it is formatted as "True" or "False".
			return string.Format("Name: {0}, Type: {1}, Required: {2}",
				Name, Type, Required);
		}
	}
}
