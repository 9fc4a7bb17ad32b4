/*
 * For the five read contexts, copies the CliforCg44 and TipocfCg44 query values into the
 * additional parameters. These are passed along with the parameters the base controller supplies.
 * Keys absent from the query are skipped.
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

	public class ClienteFornitoreArticoloMGController : V1Controller
	{
		#region Constructors

		public ClienteFornitoreArticoloMGController()
		{
		}

		internal ClienteFornitoreArticoloMGController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
		}

		#endregion Constructors

		#region Overriders

		/// <summary>
		/// Contexts outside the five listed, such as Add, get the base parameters untouched. The
		/// result may therefore hold neither, one or both of the two values.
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
					KeyValuePair<string, object> kvp = WebApi.Shared.Keys.TryPair(searchParams, "CliforCg44");
					// A match is a pair with a non-empty Key. Convert.ToString turns a null value
					// into an empty string, so the parameter is still added.
					if (!String.IsNullOrEmpty(kvp.Key))
					{
						string s = Convert.ToString(kvp.Value);
						additionalParameters.Add("CliforCg44", s);
					}

					kvp = WebApi.Shared.Keys.TryPair(searchParams, "TipocfCg44");
					if (!String.IsNullOrEmpty(kvp.Key))
					{
						string s = Convert.ToString(kvp.Value);
						additionalParameters.Add("TipocfCg44", s);
					}

					break;
			}

			return additionalParameters;
		}

		#endregion Overriders
	}
}
