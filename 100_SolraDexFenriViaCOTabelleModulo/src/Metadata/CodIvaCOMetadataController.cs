/*
 * Documents the CodIvaCO controller in Swagger: it gives the tag a readable description and adds
 * the description of the VerificaMovimentazioneProgressivi operation. Both overrides call the base
 * first and then change or add to what it built. The documented responses mirror the plain True or
 * False body and the 400 message content written by VerificaMovimentatoProgressiviResult.
 */
using System;
using Nancy.Routing;
using Nancy.Swagger;
using Nancy.Swagger.Services;
using Swagger.ObjectModel;
using WebApi.Shared;
using WebApi.Shared.Permitting;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.FenriVia.CO_TabelleModulo.Controllers;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.Metadata
{
    /// <summary>
    /// Descrive il controller <see cref="CodIvaCOController"/>.
    /// </summary>
    public class CodIvaCOMetadataController : V1MetadataController<CodIvaCODTO>
    {
        /// <summary>
        /// Personalizza il comportamento del tag
        /// </summary>
        protected override void OnTagCreated()
        {
            // The base call comes before the assignment, so the fixed description replaces
            // whatever the base set on the tag.
            base.OnTagCreated();
            this.Tag.Description = "Codici IVA";
        }

        /// <summary>
        /// Personalizza il comportamento della descrizione di controller
        /// </summary>
        protected override void OnRoutingDescriptionsCreated()
        {
            base.OnRoutingDescriptionsCreated();

            // The cast holds because the constructor gives the base a CodIvaCOController.
            var controller = (CodIvaCOController)Controller;
            // Keyed by the operation id, this entry is set after the base descriptions. The id is
            // documented as a string, since the manager uses it as a string key. _op must be sent,
            // and the operation id is its only allowed value. The 200 text names bool.TrueString
            // and bool.FalseString, the same strings the result writes as its body.
            Describe[controller.VerificaMovimentazioneProgressiviOpId] =
                (RouteDescription route) =>
                route.AsSwagger(_ => _.Operation(op => op
                             .DefaultText(true)
                             .OperationId(controller.VerificaMovimentazioneProgressiviOpId)
                             .Tag(Tag.Name)
                             .Summary("VerificaMovimentazioneProgressivi")
                             .Description("Verifica se il codice IVA specificato ha movimentato i progressivi")
                             .Parameters(new Parameter
                             {
                                 In = ParameterIn.Path,
                                 Name = "id",
                                 Description = "L'id del codice IVA di cui verificare la movimentazione dei progressivi",
                                 Required = true,
                                 Type = Primitive.FromType(typeof(string)).Type
                             },
                             new Parameter
                             {
                                 In = ParameterIn.Query,
                                 Name = "_op",
                                 Description = $"Da valorizzare obbligatoriamente a '{controller.VerificaMovimentazioneProgressiviOpId}' per attivare la funzionalità di verifica movimentazione progressivi",
                                 Required = true,
                                 Type = Primitive.FromType(typeof(string)).Type,
                                 Enum = new[] { controller.VerificaMovimentazioneProgressiviOpId }
                             })
                             .Response(200, r => r.Description($"Se la verifica è stata effettuata correttamente: i valori ritornati sono '{bool.TrueString}' in caso di progressivi movimentati, o '{bool.FalseString}' in caso di progressivi NON movimentati"))
                             .Response(400, r => r.Description("In caso di errori nelle logiche di business: il contenuto della risposta contiene i messaggi di validazione prodotti"))
                             ));
        }

        /// <summary>
        /// As in AziendaCOMetadataController, this builds its own controller instance with the
        /// argument true and passes it to the base along with the catalogs and searcher.
        /// </summary>
        public CodIvaCOMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog,
                                           IConnectionStringSearcher searcher)
            : base(new CodIvaCOController(true), modelCatalog, tagCatalog, searcher)
        { }
    }
}
