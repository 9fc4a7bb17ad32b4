/*
 * Limits the controller to collection, page, indexed-value and detail-collect capabilities. When
 * loading a collection, a page or an indexed value, it always passes a CodFamMg53 parameter,
 * filled from the query or set to an empty string.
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

	public class SottoFamigliaMGController : V1Controller
	{
		#region Constructors

		public SottoFamigliaMGController()
		{
		}

		internal SottoFamigliaMGController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
		}

		#endregion Constructors

		#region Overriders
		public override RequestContext Capabilities
		{
			get
			{
				return RequestContext.Coll_LoadCollection | RequestContext.Coll_LoadCollectionPage | RequestContext.Link_LoadGogoIndexedValues | RequestContext.Detail_Collect;
			}
		}

		/// <summary>
		/// Other contexts, including Details and DirectAccess, return the base parameters
		/// unchanged.
		/// </summary>
		protected override IDictionary<string, string> GetAdditionalParameters(RequestContext context)
		{
			IDictionary<string, string> additionalParameters = base.GetAdditionalParameters(context) ??
				new Dictionary<string, string>();

			switch (context)
			{
				case RequestContext.LoadCollection:
				case RequestContext.LoadCollectionPage:
				case RequestContext.LoadGogoIndexedValue:
					IDictionary<string, object> searchParams = this.Request.Query;
					KeyValuePair<string, object> kvp = WebApi.Shared.Keys.TryPair(searchParams, "CodFamMg53");
					if (!String.IsNullOrEmpty(kvp.Key))
					{
						string s = Convert.ToString(kvp.Value);
						additionalParameters.Add("CodFamMg53", s);
					}
					else
					{
						// Adding the key even when the query lacks it means the returned
						// dictionary always holds CodFamMg53 for these contexts. A request without
						// it carries CodFamMg53="".
						additionalParameters.Add("CodFamMg53", string.Empty);
					}

					break;
			}

			return additionalParameters;
		}

		#endregion Overriders
	}
}
