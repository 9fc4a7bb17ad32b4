/*
 * Restricts the controller to collection, page, indexed-value and detail-collect capabilities. For
 * the matching request contexts it always supplies the CodFamMg53 and CodSfamMg54 parameters,
 * taking their values from the query when present and an empty string otherwise.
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

	public class GruppoArticoliMGController : V1Controller
	{
		#region Constructors

		public GruppoArticoliMGController()
		{
		}

		internal GruppoArticoliMGController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
		}

		#endregion Constructors

		#region Overriders

		/// <summary>
		/// RequestContext values are combined as flags, so the four capabilities are returned
		/// together.
		/// </summary>
		public override RequestContext Capabilities
		{
			get
			{
				return RequestContext.Coll_LoadCollection | RequestContext.Coll_LoadCollectionPage | RequestContext.Link_LoadGogoIndexedValues | RequestContext.Detail_Collect;
			}
		}

		/// <summary>
		/// Details and DirectAccess are not listed here, so those contexts receive only the base
		/// parameters.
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
						// Both branches add the key, so for these three contexts the result always
						// holds both entries. With only CodFamMg53=A in the query, the result
						// holds CodFamMg53="A" and CodSfamMg54="".
						additionalParameters.Add("CodFamMg53", string.Empty);
					}

					kvp = WebApi.Shared.Keys.TryPair(searchParams, "CodSfamMg54");
					if (!String.IsNullOrEmpty(kvp.Key))
					{
						string s = Convert.ToString(kvp.Value);
						additionalParameters.Add("CodSfamMg54", s);
					}
					else
					{
						additionalParameters.Add("CodSfamMg54", string.Empty);
					}

					break;
			}

			return additionalParameters;
		}

		#endregion Overriders
	}
}
