/*
 * Forwards the TipoCf query value as an additional parameter for the collection, page, details,
 * indexed-value and direct-access contexts. The base parameters for every other context are left
 * as they are.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
	using System;
	using System.Collections.Generic;
	using Nancy;
	using SolraDex.FenriVia.MG_TabelleModulo.DTO;
	using SolraDex.AlyCE.Services.Common;
	using SolraDex.AlyCE.Services.Common.DTO;
	using SolraDex.AlyCE.Services.Controllers;

	public class ClienteFornitoreMGController : V1Controller
	{
		#region Constructors

		public ClienteFornitoreMGController()
		{
		}

		internal ClienteFornitoreMGController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
		}

		#endregion Constructors

		#region Overriders

		/// <summary>
		/// Uses the base dictionary when one is returned and a new one otherwise, so callers always
		/// receive a non-null dictionary.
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
					KeyValuePair<string, object> kvp = WebApi.Shared.Keys.TryPair(searchParams, "TipoCf");
					// The key is added only when the returned pair has a non-empty Key.
					if (!String.IsNullOrEmpty(kvp.Key))
					{
						string s = Convert.ToString(kvp.Value);
						additionalParameters.Add("TipoCf", s);
					}

					break;
			}

			return additionalParameters;
		}

		#endregion Overriders
	}
}
