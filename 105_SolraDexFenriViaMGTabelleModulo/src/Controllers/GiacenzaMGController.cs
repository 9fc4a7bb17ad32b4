/*
 * Exposes a POST operation that triggers a recalculation through GiacenzaMGManager, selected by
 * the query parameter _op=ricalcologiacenza. Both constructors call PartialConstructor, which
 * registers the route, so the operation exists whichever constructor is used. The handler reads
 * the JSON body into RicalcoloGiacenzaParams. An empty body, a null result or a missing
 * DataElaborazione each raises BadRequestException. Otherwise the handler serializes the manager's
 * DTO and copies the result's status code onto the response. Capabilities is narrowed to
 * collection loading.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
	using System;
	using System.Diagnostics;
	using System.Linq.Expressions;
	using Nancy;
	using Nancy.Extensions;
	using SolraDex.Alyante.MG_TabelleModulo;
	using SolraDex.FenriVia.MG_TabelleModulo.Managers;
	using SolraDex.AlyCE.Services.Common;
	using SolraDex.AlyCE.Services.Common.Exceptions;
	using SolraDex.AlyCE.Services.Common.Results;
	using SolraDex.AlyCE.Services.Controllers;
	using SolraDex.AlyCE.Services.Controllers.Helpers;

	public class GiacenzaMGController : V1Controller
	{
		#region Constants

		/// <summary>
		/// Operation name, compared without regard to case against the _op query parameter.
		/// </summary>
		internal const string RicalcoloGiacenza = "ricalcologiacenza";

		#endregion Constants

		#region Overrider

		public override RequestContext Capabilities
		{
			get
			{
				return RequestContext.Coll_LoadCollection;
			}
		}

		#endregion Overrider

		#region Constructors

		public GiacenzaMGController()
		{
			PartialConstructor();
		}

		internal GiacenzaMGController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
			PartialConstructor();
		}

		private void PartialConstructor()
		{
			ConfigureRicalcoloGiacenza();
		}

		#endregion Constructors

		#region Methods

		private void ConfigureRicalcoloGiacenza()
		{
			Func<RequestParams<GiacenzaMGManager>, Response> fx = ExecuteRicalcoloGiacenza;
			// The doubled braces in the format string escape to literal braces, producing
			// "{._op=ricalcologiacenza?}". The predicate accepts a request only when _op equals
			// the constant ignoring case, so "?_op=RicalcoloGiacenza" matches as well.
			AddToPost(RicalcoloGiacenza, fx,
				String.Format("{{._op={0}?}}", RicalcoloGiacenza),
				ctx =>
				{
					DynamicDictionary qs = ctx.Request.Query;
					string actValue = RequestUtils.TryGetDynamicValue<string>(qs, "_op");
					return String.Equals(RicalcoloGiacenza, actValue, StringComparison.OrdinalIgnoreCase);
				});
		}

		private Response ExecuteRicalcoloGiacenza(RequestParams<GiacenzaMGManager> info)
		{
            // The whole body is read as a string before any checks. Validation then runs in order:
            // the empty body first, then a null deserialization result, then a null
            // DataElaborazione.
            string jss = this.Request.Body.AsString();
            if (String.IsNullOrEmpty(jss))
			{
				throw new BadRequestException("mandatory parameter RicalcoloGiacenzaParams not specified");
			}

			RicalcoloGiacenzaParams parms = Utils.FromJson<RicalcoloGiacenzaParams>(jss);
			if (parms == null)
			{
				throw new BadRequestException("RicalcoloGiacenzaParams not set");
			}

			if (parms.DataElaborazione == null)
			{
				throw new BadRequestException("RicalcoloGiacenzaParams.DataElaborazione not set");
			}

			var result = info.Manager.RicalcoloGiacenza(parms);

			Debug.Assert(result != null, "result != null");

			var dto = result.DTO;
			var response = ResponseUtils.Serialize(this, dto);

			Debug.Assert(!String.Equals("text/html", response.ContentType, StringComparison.OrdinalIgnoreCase), "!String.Equals('text/html', response.ContentType, Keys.StrComp)");

			// The manager's numeric status code is cast straight to Nancy's enum, so whatever code
			// the result carries is sent unchanged.
			response.StatusCode = (Nancy.HttpStatusCode)result.StatusCode;

			return response;
		}

		#endregion Methods
	}
}
