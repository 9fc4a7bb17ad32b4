/*
 * Forwards the CodArtMg66 and OpzioneMg5e query-string values to the base controller as extra
 * parameters. This happens when the request loads a collection, a page, details or an indexed
 * value, or uses direct access. GetAdditionalParameters starts from the base dictionary and adds
 * only the keys found in the query.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
	using System;
	using System.Collections.Generic;
	using Nancy;
	using SolraDex.AlyCE.Services.Common;
	using SolraDex.AlyCE.Services.Controllers;

	public class AnagraficaLottoMGController : V1Controller
	{
		#region Constructors

		public AnagraficaLottoMGController()
		{
		}

		internal AnagraficaLottoMGController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
		}

		#endregion Constructors

		#region Overriders

		/// <summary>
		/// Returns the base parameters plus whichever of the two filter values is present. Other
		/// contexts get the base set unchanged. A key the base already holds would make Add throw.
		/// </summary>
		protected override IDictionary<string, string> GetAdditionalParameters(RequestContext context)
		{
			IDictionary<string, string> additionalParameters = base.GetAdditionalParameters(context) ??
				new Dictionary<string, string>();

			switch (context)
			{
				case RequestContext.LoadCollection:
				case RequestContext.LoadCollectionPage:
				case RequestContext.Details:
				case RequestContext.LoadGogoIndexedValue:
				case RequestContext.DirectAccess:
					IDictionary<string, object> searchParams = this.Request.Query;
					KeyValuePair<string, object> kvp = WebApi.Shared.Keys.TryPair(searchParams, "CodArtMg66");
					// A match is taken to be a pair with a non-empty Key. The value is turned into
					// text with Convert.ToString, so a null value becomes an empty string.
					if (!String.IsNullOrEmpty(kvp.Key))
					{
						string s = Convert.ToString(kvp.Value);
						additionalParameters.Add("CodArtMg66", s);
					}

					kvp = WebApi.Shared.Keys.TryPair(searchParams, "OpzioneMg5e");
					if (!String.IsNullOrEmpty(kvp.Key))
					{
						string s = Convert.ToString(kvp.Value);
						additionalParameters.Add("OpzioneMg5e", s);
					}

					break;
			}

			return additionalParameters;
		}

		#endregion Overriders
	}
}
