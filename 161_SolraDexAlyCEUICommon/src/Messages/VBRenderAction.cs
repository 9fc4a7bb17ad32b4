using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.UI.Common.Messages
{
	/// <summary>
	/// Azione per il rendering di un <see cref="VBContainer"/>
	/// </summary>
	[DataContract]
	public class VBRenderAction : UIAction
	{
		/// <summary>
		/// Attributi personalizzati
		/// </summary>
		[DataMember]
		internal readonly IDictionary<string, object> Attributes;

		/// <summary>
		/// Crea una nuova istanza di VBRenderAction
		/// </summary>
		/// <param name="control"></param>
		/// <exception cref="ArgumentNullException"><paramref name="control"/> == null || <paramref name="control"/> == <see cref="string.Empty"/></exception>
		public VBRenderAction(string control) : base(control)
		{
			// Every attribute travels inside this one dictionary, so each value must be a type the
			// data contract serializer can handle or the message fails to serialize.
			Attributes = new Dictionary<string, object>();
		}

		/// <summary>
		/// Azione da eseguire
		/// </summary>
		/// <returns></returns>
		[DataMember]
		public string Action { get; set; }



		/// <summary>
		/// Controllo padre
		/// </summary>
		[DataMember]
		public string Parent { get; set; }



		/// <summary>
		/// Tipo di contenitore da presentare
		/// </summary>
		[DataMember]
		public string SubExecute { get; set; }



		/// <summary>
		/// Tipo di controllo personalizzato da invare al client
		/// </summary>
		[DataMember]
		public string Type { get; set; }

		/// <summary>
		/// Azione richiesta una conferma dal client
		/// </summary>
		[DataMember]
		public bool Ack { get; set; }


		/// <summary>
		/// Valore dell'azione
		/// </summary>
		[DataMember]
		public string Value { get; set; } 

		/// <summary>
		/// Inserisce o aggiorna il valore dell'attributo identificato da <paramref name="key"/>
		/// </summary>
		/// <param name="key">Chiave univoca</param>
		/// <param name="val">Valore da salvare</param>
		/// <exception cref="ArgumentNullException"></exception>
		public void SetAttribute(string key, object val)
		{
			// A null or empty key is rejected here, so the dictionary never holds one; a repeated
			// key overwrites the earlier value instead of throwing.
			if (string.IsNullOrEmpty(key)) { throw new ArgumentNullException("key"); }

			Attributes[key] = val;
		}

		/// <summary>
		/// Ottiene il valore dell'attributo identificato da <paramref name="key"/>
		/// </summary>
		/// <param name="key">Chiave univoca</param>
		/// <exception cref="ArgumentNullException"></exception>
		/// <returns></returns>
		public object GetAttribute(string key)
		{
			if (string.IsNullOrEmpty(key)) { throw new ArgumentNullException("key"); }

			// The indexer throws KeyNotFoundException for an absent key, so callers that are
			// unsure should check HasAttribute first.
			return Attributes[key];
		}

		/// <summary>
		/// Controlla l'esistenza dell'attributo identificato da <paramref name="key"/>
		/// </summary>
		/// <param name="key">Chiave univoca</param>
		/// <exception cref="ArgumentNullException"></exception>
		/// <returns></returns>
		public bool HasAttribute(string key)
		{
			if (string.IsNullOrEmpty(key)) { throw new ArgumentNullException("key"); }

			return Attributes.ContainsKey(key);
		}
		/// <summary>
		/// Elenco delle chiavi degli attributi trasmessi
		/// </summary>
		/// <returns></returns>
		public IEnumerable<string> Keys()
		{
			// This is the live key collection, not a copy; changing the attributes while
			// enumerating it throws.
			return Attributes.Keys;
		}

		/// <summary>Restituisce una stringa che rappresenta l'oggetto corrente.</summary>
		/// <returns>Stringa che rappresenta l'oggetto corrente.</returns>
		/// <filterpriority>2</filterpriority>
		public override string ToString()
		{
			// Only Action and Type are appended; Parent, Value and the attributes do not appear in
			// the text.
			return string.Format("{0}, Action: {1}, Type: {2}", base.ToString(), Action, Type);
		}
	}
}
