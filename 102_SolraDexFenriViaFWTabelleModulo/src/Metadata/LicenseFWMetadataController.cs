/*
 * Describes the licence resource for Swagger, passing a LicenseFWController instance to the base
 * metadata controller. It extends the generated GetById description with the optional info query
 * parameter that LicenseFWManager.GetById reads to choose between an existence check and full
 * validation.
 */
using System;
using SolraDex.FenriVia.FW_TabelleModulo.DTO;
using Nancy.Swagger;
using SolraDex.FenriVia.FW_TabelleModulo.Controllers;
using SolraDex.AlyCE.Services.Common;
using Nancy.Swagger.Services;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using WebApi.Shared;

namespace SolraDex.FenriVia.FW_TabelleModulo.Metadata
{
    public class LicenseFWMetadataController : BaseMetadataController<LicenseFWDTO>
    {
        public LicenseFWMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
            : base(new LicenseFWController(true), modelCatalog, tagCatalog, searcher)
        {
            // ctor
        }

        protected override void OnRoutingDescriptionCreating(RequestContext context, Swagger.ObjectModel.Builders.OperationBuilder action)
        {
            base.OnRoutingDescriptionCreating(context, action);

            // Only the GetById operation gets this parameter, and other routes keep the base
            // description. It is typed as string because GetById compares the raw text with "true"
            // rather than parsing a boolean.
            if (context.HasFlag(RequestContext.GetById))
            {
                action.Parameter(new Swagger.ObjectModel.Parameter
                {
                    In = Swagger.ObjectModel.ParameterIn.Query,
                    Name = "info",
                    Description = @"se il parametro info vale true (info=true), allora oltre alla verifica di esistenza, viene fatta anche la validazione completa della licenza e il recupero parametri (p.d.l., qta, .ecc...)",
                    Required = false,
                    Type = Swagger.ObjectModel.Primitive.FromType(typeof(string)).Type
                });
            }
        }
    }
}
