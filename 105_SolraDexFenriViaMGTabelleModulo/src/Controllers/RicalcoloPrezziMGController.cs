/*
 * Exposes a POST operation that runs a recalculation through RicalcoloPrezziMGManager, chosen when
 * the query carries _op=ricalcoloprezzi in any letter case. Both constructors go through
 * PartialConstructor, so the route is registered either way. The handler deserializes the body
 * into RicalcoloPrezziParams and turns an empty body, a null object or a missing DataElaborazione
 * into BadRequestException. It then builds the response from the manager result and keeps the
 * result's status code.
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

	public class RicalcoloPrezziMGController : V1Controller
	{
		#region Constants

		/// <summary>
		/// Operation name, matched against _op ignoring case.
		/// </summary>
		internal const string RicalcoloPrezzi = "ricalcoloprezzi";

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

		public RicalcoloPrezziMGController()
		{
			PartialConstructor();
		}

		internal RicalcoloPrezziMGController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
			PartialConstructor();
		}

		private void PartialConstructor()
		{
			ConfigureRicalcoloPrezzi();
		}

		#endregion Constructors

		#region Methods

		private void ConfigureRicalcoloPrezzi()
		{
			Func<RequestParams<RicalcoloPrezziMGManager>, Response> fx = ExecuteRicalcoloPrezzi;
			// With the escaped braces, the format string yields "{._op=ricalcoloprezzi?}". The
			// predicate reads _op from the query and compares it to the constant without regard to
			// case.
			AddToPost(RicalcoloPrezzi, fx,
				String.Format("{{._op={0}?}}", RicalcoloPrezzi),
				ctx =>
				{
					DynamicDictionary qs = ctx.Request.Query;
					string actValue = RequestUtils.TryGetDynamicValue<string>(qs, "_op");
					return String.Equals(RicalcoloPrezzi, actValue, StringComparison.OrdinalIgnoreCase);
				});
		}

		private Response ExecuteRicalcoloPrezzi(RequestParams<RicalcoloPrezziMGManager> info)
		{
            string jss = this.Request.Body.AsString();
            if (String.IsNullOrEmpty(jss))
			{
				throw new BadRequestException("mandatory parameter RicalcoloPrezziParams not specified");
			}

			// A body that deserializes to null is rejected separately from an empty body, and each
			// rejection carries its own message.
			RicalcoloPrezziParams parms = Utils.FromJson<RicalcoloPrezziParams>(jss);
			if (parms == null)
			{
				throw new BadRequestException("RicalcoloPrezziParams not set");
			}

			if (parms.DataElaborazione == null)
			{
				throw new BadRequestException("RicalcoloPrezziParams.DataElaborazione not set");
			}

			var result = info.Manager.RicalcoloPrezzi(parms);

			Debug.Assert(result != null, "result != null");

			var dto = result.DTO;
			Response response;
			// A null DTO yields a plain-text "resource not found" body through Nancy's
			// string-to-Response conversion, with the content type taken from the result. The
			// status code is still copied from the result below, so it is whatever the manager
			// set.
			if (dto == null)
			{
				response = "resource not found";
				response.ContentType = result.ContentType;
			}
			else
			{
				response = ResponseUtils.Serialize(this, dto);

				Debug.Assert(!String.Equals("text/html", response.ContentType, StringComparison.OrdinalIgnoreCase), "!String.Equals('text/html', response.ContentType, Keys.StrComp)");
			}

			// This line runs for both branches, so the serialized and the not-found responses both
			// carry the manager's status code.
			response.StatusCode = (Nancy.HttpStatusCode)result.StatusCode;

			return response;
		}

		#endregion Methods
	}
}
