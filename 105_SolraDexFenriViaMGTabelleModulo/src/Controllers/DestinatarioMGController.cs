/*
 * Forwards the CliforCg44 and TipocfCg44 query values as additional parameters. Unlike the
 * read-only lists elsewhere, the Add context is included too, so the values accompany creation
 * requests as well as reads.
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

	public class DestinatarioMGController : V1Controller
	{
		#region Constructors

		public DestinatarioMGController()
		{
		}

		internal DestinatarioMGController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
		}

		#endregion Constructors

		#region Overriders

		protected override IDictionary<string, string> GetAdditionalParameters(RequestContext context)
		{
			IDictionary<string, string> additionalParameters = base.GetAdditionalParameters(context) ??
				new Dictionary<string, string>();

			// Add sits in this list alongside the read contexts, so the same two values are
			// supplied when a new item is created.
			switch (context)
			{
				case RequestContext.LoadCollection:
				case RequestContext.LoadCollectionPage:
				case RequestContext.Add:
				case RequestContext.Details:
				case RequestContext.LoadGogoIndexedValue:
				case RequestContext.DirectAccess:
					IDictionary<string, object> searchParams = this.Request.Query;
					KeyValuePair<string, object> kvp = WebApi.Shared.Keys.TryPair(searchParams, "CliforCg44");
					// Each value is copied as text. When both keys are matched with values 10 and
					// C, the dictionary gains CliforCg44="10" and TipocfCg44="C".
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
