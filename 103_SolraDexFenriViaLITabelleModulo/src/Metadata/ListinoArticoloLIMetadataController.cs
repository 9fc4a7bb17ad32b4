/*
 * Swagger metadata for ListinoArticoloLIController. When the model is created, it adds
 * SearchListinoGroupDTO to the model catalog so the body schema can refer to it. When route
 * descriptions are created, it documents the searchlistino POST. That route needs an _op query
 * parameter whose only allowed value is SearchListino, and a body of SearchListinoGroupDTO.
 * Responses 200 and 400 are documented.
 */
using System;
using WebApi.Shared;
using Nancy.Swagger;
using Nancy.Swagger.Services;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.FenriVia.LI_TabelleModulo.Controllers;
using SolraDex.Common.Logging;
using SolraDex.FenriVia.LI_TabelleModulo.DTO;
using SolraDex.AlyCE.Services.Common.Controllers;
using SolraDex.Alyante.TabelleGenerali.Shared.Logging;
using SolraDex.FenriVia.LI_TabelleModulo.Managers.Custom;

namespace SolraDex.FenriVia.LI_TabelleModulo.Metadata
{
	public class ListinoArticoloLIMetadataController : V1MetadataController<ListinoArticoloLIDTO>
	{
		protected override void OnModelCreated()
		{
			base.OnModelCreated();
            SwaggerModelData model;
            model = ModelCatalog.AddModel<SearchListinoGroupDTO>();
            model.Description = "DTO con filtri di ricerca e campo data di riferimento";
        }

        protected override void OnRoutingDescriptionsCreated()
		{
			base.OnRoutingDescriptionsCreated();
			var controller = (ListinoArticoloLIController)this.Controller;

			// Keyed by the same name that AddToPost registers, so this description attaches to the
			// search route.
			Describe[ListinoArticoloLIController.SearchListino] = route => route.AsSwagger(with =>
			{
				with.Operation(op =>
				{
					op.OperationId(ListinoArticoloLIController.SearchListino)
						.Tag(Tag.Name)
						.Summary("Ricerca listino secondo data di riferimento")
						.Description("Ricerca un listino secondo data di riferimento. E' possibile aggiungere filtri addizionali.")
						.Parameter(
							_ => _.In(Swagger.ObjectModel.ParameterIn.Query).Name("_op").Type(typeof(string))
								.Description(String.Format("Da valorizzare obbligatoriamente a '{0}' per attivare la funzionalità di ricerca", ListinoArticoloLIController.SearchListino))
								.Required(true).Enum(ListinoArticoloLIController.SearchListino)
						)
						.BodyParameter(b => b
							.Name("body")
							.Schema<SearchListinoGroupDTO>()
							.Description("Oggetto che contiene la data di riferimento ed eventuali filtri di ricerca da applicare, valido per tutte le proprietà del DTO")
						)					
						.Response(200, r => r.Description("Se la ricerca è stata effettuata correttamente"))
						.Response(400, r => r.Description("In caso di errori nelle logiche di business: il contenuto della risposta contiene i messaggi di validazione prodotti"))
						;
				});
			});
        }

        /// <summary>
        /// Builds its own controller through the internal constructor with
        /// disableRoutingConfiguration set to true.
        /// </summary>
        public ListinoArticoloLIMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog
			, IConnectionStringSearcher searcher) : base(new ListinoArticoloLIController(true), modelCatalog, tagCatalog, searcher) { }
	}
}
