/*
 * Exposes one POST operation that imports WMS operations. The handler reads the raw request body,
 * deserializes it into a WMSOperationsImportOpListDTO and passes it to the manager's
 * ImportWMSOperations. It is registered under an id made from ResourceName plus "_import". A false
 * result becomes a BadRequestException, and a true result is serialized with status OK.
 */
using System;
using Nancy;
using Nancy.Extensions;
using SolraDex.FenriVia.MG_Documenti.Managers;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.FenriVia.MG_Documenti.DTO;

namespace SolraDex.FenriVia.MG_Documenti.Controllers
{
	public class WMSOperationsImportController : V1Controller
	{
		#region Constants

		internal const string WMSOperationsImportOp = "import";

		#endregion

		#region Resources 

		internal string WMSOperationsImportOpId
		{
			get
			{
				return ResourceName + "_import";
			}
		}

		#endregion

		#region Constructors

		public WMSOperationsImportController()
		{
			ConfigureImport();
		}

		#endregion

		#region Configuration Methods

		private void ConfigureImport()
		{
			Func<RequestParams<WMSOperationsImportMGManager>, Response> loadImplementation = rp =>
			{
				var jsonBody = Request.Body.AsString();

				// An empty or missing body is rejected first, so FromJson never receives an empty
				// string.
				if (string.IsNullOrEmpty(jsonBody))
					throw new BadRequestException("Mandatory body parameter WMSOperationsImportOpListDTO not specified");

				var @params = Utils.FromJson<WMSOperationsImportOpListDTO>(jsonBody);

			    var ret = rp.Manager.ImportWMSOperations(@params);
                
                // Only a true result reaches serialization, so a successful response always
                // carries true.
                if (!ret)
                    throw new BadRequestException("Error during operation");

                var response = ResponseUtils.Serialize(this, ret);

				response.StatusCode = HttpStatusCode.OK;

				return response;
			};

			AddToPost(WMSOperationsImportOpId,
				loadImplementation,
				WMSOperationsImportOp);
		}

		#endregion
	}
}
