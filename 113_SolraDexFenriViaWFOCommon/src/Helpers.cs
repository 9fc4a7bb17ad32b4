using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.IO;
using System.Xml.Linq;
using SolraDex.FenriVia.WFO.Shared;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.FenriVia.WFO.Common
{
	/// <summary>
	/// Raccoglie metodi di utilità usati da più parti di WFO.
	/// I metodi di questa classe sono tutti statici quindi non possono essere 'mockati' in UnitTest.
	/// </summary>
	public static class Helpers
	{
		private static readonly ILogManager Logger = FrameworkServices.Logger;
		private const StringComparison StrCmp = StringComparison.OrdinalIgnoreCase;

		/// <summary>
		/// Estrae un parametro da 'IRequest.Params' (vedi 'SolraDex.FenriVia.WFO.Shared').
		/// </summary>
		/// <param name="request"></param>
		/// <param name="key"></param>
		/// <param name="mandatory"></param>
		/// <returns>Il parametro estratto oppure 'null' se non trovato</returns>
		public static string TakeParam(this IRequest request, string key, bool mandatory = true)
		{
			if(string.IsNullOrEmpty(key))
			{
				throw new ArgumentNullException("key");
			}

			if(request == null)
			{
				throw new ArgumentNullException("request");
			}

			return TakeParam(request.Params, key, mandatory);
		}

		/// <summary>
		/// Estrae un parametro da un dizionario di chiave-valore.
		/// </summary>
		/// <param name="dict"></param>
		/// <param name="key"></param>
		/// <param name="mandatory"></param>
		/// <returns>Il parametro estratto.</returns>
		public static string TakeParam(this IDictionary<string, string> dict, string key, bool mandatory = true)
		{
			if(dict == null)
			{
				throw new ArgumentNullException("dict");
			}

			// SingleOrDefault throws if the dictionary holds two keys that differ only by case,
			// e.g. "Id" and "ID". With no match it returns the default pair, whose Key is null.
			var paramAsKeyValue = dict.SingleOrDefault(p => string.Equals(key, p.Key, StrCmp));
			// An entry with an empty key also counts as not found.
			if(string.IsNullOrEmpty(paramAsKeyValue.Key))
			{
				if(mandatory)
				{
					var msg = string.Format("key '{0}' not found", key);
					if(Logger.IsErrorEnabled())
					{
						Logger.Error(msg);
					}
					throw new ArgumentException(msg, "key");
				}

				// When the parameter is optional and missing, the result is an empty string, not
				// null.
				paramAsKeyValue = new KeyValuePair<string, string>(key, string.Empty);
			}

			var param = paramAsKeyValue.Value;			
			// A key that is present with a null or empty value fails like a missing key when the
			// parameter is mandatory.
			if(mandatory && string.IsNullOrEmpty(param))
			{
				var msg = string.Format("key '{0}' found, but value 'null'", key);
				if(Logger.IsErrorEnabled())
				{
					Logger.Error(msg);
				}
				throw new ArgumentException(msg, "key");
			}

			// The lookup ignores case, but this comparison is exact, so only "xmlEntita" gets
			// unwrapped. The value must also end with "]]>", because three characters are cut
			// without checking.
			if(string.Equals(key, "xmlEntita") && param.StartsWith("<![CDATA["))
			{
				// Example: "<![CDATA[<a/>]]>" becomes "<a/>".
				param = param.Substring("<![CDATA[".Length);
				param = param.Substring(0, param.Length - "]]>".Length);
				if(Logger.IsDebugEnabled())
				{
					Logger.Debug("Trimmed CDATA from XmlEntita: '{0}'", param);
				}
			}

			return param;
		}

		/// <summary>
		/// Estende 'XDocument' con un metodo 'ToString()' che garantisca anche la serializzazione corretta
		/// di carattere accentati, etc.
		/// </summary>
		/// <param name="document"></param>
		/// <returns></returns>
		public static string ToStringWithDeclaration(this XDocument document)
		{
			if(document == null)
			{
				throw new ArgumentNullException("document");
			}

			var stringBuilder = new StringBuilder();
			// Disposing the writer does not clear the builder, so the builder is read after the
			// using block.
			using(TextWriter writer = new Utf8StringWriter(stringBuilder))
			{
				document.Save(writer);
			}

			return stringBuilder.ToString();
		}

		/// <summary>
		/// Hack per 'ToStringWithDeclaration'. La classe 'StringWriter' normalmente restituisce 'UTF-16', troncando
		/// i carattere accentati.
		/// </summary>
		private class Utf8StringWriter : StringWriter
		{
			public Utf8StringWriter(StringBuilder sb)
				: base(sb) { }

			/// <summary>
			/// XDocument.Save takes the declared encoding from the writer, so the output begins
			/// with encoding="utf-8" and not "utf-16". The text is still held as a .NET string.
			/// </summary>
			public override Encoding Encoding
			{
				get { return Encoding.UTF8; }
			}
		}
	}
}
