/*
 * Names the resource "Articolo" and, for the read contexts, adds to the base parameters the pairs
 * built by CreateWith("force") and the OpzioneMg5e query value. The query key for OpzioneMg5e is
 * read from the ArticoloMGDTO property metadata rather than written as a literal.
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

	public class ArticoloMGController : V1Controller
	{
		#region Constructors

		public ArticoloMGController()
		{
		}

		internal ArticoloMGController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
		}

		#endregion Constructors

		#region Overrider
		/// <summary>
		/// Fixes the resource name reported to the base controller as "Articolo".
		/// </summary>
		public override string ResourceName
		{
			get
			{
				return "Articolo";
			}
		}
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

                    // Every pair from CreateWith("force") is merged in with Add, so a key already
                    // present in the base parameters would throw.
                    IDictionary<string, string> qs = CreateWith("force");
                    foreach (KeyValuePair<string, string> kvp in qs) additionalParameters.Add(kvp.Key, kvp.Value);

                    // If the DTO metadata yields no property, the key stays null.
                    var prop = DTOUtils.GetDTOProperty<ArticoloMGDTO>(nameof(ArticoloMGDTO.OpzioneMg5e));
                    string keyOpzioneMg5e = prop != null ? prop.Name : null;
                    IDictionary<string, object> searchParams = this.Request.Query;
					KeyValuePair<string, object> opzionePair = WebApi.Shared.Keys.TryPair(searchParams, keyOpzioneMg5e);
					if (!String.IsNullOrEmpty(opzionePair.Key))
					{
						string s = Convert.ToString(opzionePair.Value);
						additionalParameters.Add(keyOpzioneMg5e, s);
					}
					// Returning here gives the same result as breaking to the final return below.
					return additionalParameters;
			}

			return additionalParameters;
		}



		#endregion Overriders
	}
}
