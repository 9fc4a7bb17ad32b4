/*
 * Documents the lookup endpoints in Swagger on top of the generic metadata controller. Each hook
 * first runs its base version and then extends the result. Three search enums are mapped to
 * integers, and the lookup, search group, search element, metadata and range-value models are
 * registered with descriptions. The list and get operations are described with their parameters
 * and responses. Some schema properties get their type set by hand rather than keeping the
 * generated one. Every property is located with Single, so model creation fails if a named
 * property is absent or duplicated.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Nancy.Swagger;
using Nancy.Swagger.Services;
using Nancy.Routing;
using Swagger.ObjectModel;
using Swagger.ObjectModel.Builders;
using StatusCodes = Nancy.HttpStatusCode;

using AlyCE = SolraDex.AlyCE;
using WebApiDTO = SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Controllers.Helpers;

using WebApiShared = WebApi.Shared;

namespace SolraDex.AlyCE.Services.Controllers.Metadata
{

    public class LookupMetadataController : V1MetadataController<WebApiDTO.LookupDTO>
    {

        /// <summary>
        /// Creates its own LookupController for the base; OnRoutingDescriptionsCreated casts
        /// Controller back to that type to read ListOp and GetOp.
        /// </summary>
        public LookupMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, WebApiShared.IConnectionStringSearcher searcher)
            : base(new LookupController(true), modelCatalog, tagCatalog, searcher) { }

        protected override void OnMappingsCreated()
        {
            base.OnMappingsCreated();

            // The search enums are mapped to int so the integer lists that FormatEnum sets on
            // Operator and Comparer match the schema type. SearchResultOrderMode gets the mapping,
            // but no property in OnModelCreated receives its values.
            this.AddSwaggerMapping<AlyCE.Common.SearchLogicalOperators, int>();
            this.AddSwaggerMapping<AlyCE.Common.SearchComparer, int>();
            this.AddSwaggerMapping<AlyCE.Common.SearchResultOrderMode, int>();
        }

        protected override void OnTagCreated()
        {
            base.OnTagCreated();

            Tag.Description = "lookup dati applicativi";
        }

        protected override void OnModelCreated()
        {
            base.OnModelCreated();

            // Model is the LookupDTO schema created by the base; its Data property is adjusted at
            // the end of this method.
            Model.Description = "Il dettaglio della lookup";

            //* LookupItemDTO
            ModelCatalog.AddModel<WebApiDTO.LookupItemDTO>()
                .Description = "Lookup di sistema";

            //* SearchGroupDTO
            var searchGroupModel = ModelCatalog.AddModel<WebApiDTO.SearchGroupDTO>();
            // SearchGroupDTO is the structure that clients send as JSON in GetOp's search query
            // parameter, so these property texts are the reference for that string.
            searchGroupModel.Description = "DTO che raggruppa una ricerca sui dati";

            // Each Single call throws InvalidOperationException when the name is missing or
            // matches twice, so these strings must follow the DTO property names exactly, case
            // included.
            var searchItemsProperty = searchGroupModel.Properties.Single(p => String.Equals("Items", p.Name));
            searchItemsProperty.Description = "La lista dei filtri di ricerca da applicare";
            
            var orderingPropertiesProperty = searchGroupModel.Properties.Single(p => String.Equals("OrderingProperties", p.Name));
            orderingPropertiesProperty.Description = "La lista di proprietà da utilizzare per l'ordinamento";

            // These are fields inside the search JSON; GetOp separately documents pageNumber and
            // pageSize as query parameters with defaults 0 and 50.
            var pageSizeProperty = searchGroupModel.Properties.Single(p => String.Equals("PageSize", p.Name));
            pageSizeProperty.Description = "Il numero di pagina da ritornare";

            var pageNumberProperty = searchGroupModel.Properties.Single(p => String.Equals("PageNumber", p.Name));
            pageNumberProperty.Description = "Il numero di elementi per pagina da ritornare";

            //* SearchElementDTO
            var searchElementModel = ModelCatalog.AddModel<WebApiDTO.SearchElementDTO>();
            searchElementModel.Description = "DTO che identifica un elemento di ricerca sui dati";

            var propertyNameProperty = searchElementModel.Properties.Single(p => String.Equals("PropertyName", p.Name));
            propertyNameProperty.Description = "La proprietà su cui applicare il filtro";

            var operatorProperty = searchElementModel.Properties.Single(p => String.Equals("Operator", p.Name));
            // The numeric codes in this text are written out by hand, while Enum is filled from
            // the enum itself by FormatEnum, so both must be updated together if the enum changes.
            operatorProperty.Description = "Operatore logico di confronto tra gli elementi del filtro: And = 1, Or = 2, Not = 3";
            operatorProperty.Enum = this.FormatEnum<AlyCE.Common.SearchLogicalOperators>();

            var comparerProperty = searchElementModel.Properties.Single(p => String.Equals("Comparer", p.Name));
            comparerProperty.Description = "Operatore di comparazione: Equal = 0, NotEqual = 1, GreaterThan = 10, LessThan = 11, GreaterOrEqualThan = 12, LessOrEqualThan = 13, Contains = 20, NotContains = 21, StartsWith = 30, EndsWith = 40";
            comparerProperty.Enum = this.FormatEnum<AlyCE.Common.SearchComparer>();

            var valueProperty = searchElementModel.Properties.Single(p => String.Equals("Value", p.Name));
            valueProperty.Description = "Il valore da utilizzare nel filtro";
            // The type is forced to string, so Swagger shows the filter value as a string whatever
            // type the DTO declares.
            valueProperty.Type = typeof(string);

            //* LookupMetaDTO
            ModelCatalog.AddModel<WebApiDTO.LookupMetaDTO>()
                .Description = "I metadati della lookup, ovvero la sua struttura";

            //* LookupRangeValueItemDTO
            ModelCatalog.AddModel<WebApiDTO.LookupRangeValueItemDTO>()
                .Description = "La struttura di un enumerato ritornata dalla lookup";

            //* LookupDTO
            var dataProperty = Model.Properties.Single(p => String.Equals("Data", p.Name));
            // The schema shows Data as a flat list of strings, and the description tells clients
            // that the real payload is arrays of arrays of objects, which that type cannot
            // express.
            dataProperty.Type = typeof(List<string>);
            dataProperty.Description = "NOTE: array di array di oggetti generici di tipo 'object'";
        }

        protected override void OnRoutingDescriptionsCreated()
        {
            base.OnRoutingDescriptionsCreated();

            // The cast holds because the constructor passed a LookupController to the base.
            var controller = (LookupController)Controller;

            // ListOp takes no parameters and documents only a 200 response whose schema is
            // LookupItemDTO.
            this.Describe[controller.ListOp] = b => b.AsSwagger(with =>
                with.Operation(op => op.DefaultDTO(true).OperationId(controller.ListOp)
                    .Tag(this.Tag.Name).Summary("List lookup disponibili").Description("Recupera la lista di tutte le lookup disponibili")
                    .Response((int)StatusCodes.OK, r => r.Schema<WebApiDTO.LookupItemDTO>().Description("La lista di tutte le lookup disponibili"))
            ));

            // GetOp documents one path parameter and five optional query parameters. The defaults
            // false, 0 and 50 for metadata, pageNumber and pageSize are what Swagger advertises
            // when a client omits them. filter is free text, while search carries a SearchGroupDTO
            // as JSON.
            this.Describe[controller.GetOp] = b => b.AsSwagger(with =>
                with.Operation(op => op.DefaultDTO(true).OperationId(controller.GetOp)
                    .Tag(this.Tag.Name).Summary("Get dati lookup").Description("Recupera il dettaglio della lookup specificata")
                    .Parameters(new[]
                    {
                        new Parameter
                        {
                            // lookupName is the only path parameter and the only required one; the
                            // 400 response below is documented for when it is missing.
                            In = ParameterIn.Path,
                            Name = "lookupName",
                            Description = "Il nome della lookup",
                            Type = Primitive.FromType(typeof(string)).Type,
                            Required = true
                        },
                        new Parameter
                        {
                            In = ParameterIn.Query,
                            Name = "metadata",
                            Description = "Permette di recuperare anche i metadati (la struttura) della lookup",
                            Type = Primitive.FromType(typeof(bool)).Type,
                            Default = false
                        },
                        new Parameter
                        {
                            In = ParameterIn.Query,
                            Name = "pageNumber",
                            Description = "Il numero di pagina da ritornare",
                            Type = Primitive.FromType(typeof(int)).Type,
                            Default = 0
                        },
                        new Parameter
                        {
                            In = ParameterIn.Query,
                            Name = "pageSize",
                            Description = "Il numero di elementi per pagina da ritornare",
                            Type = Primitive.FromType(typeof(int)).Type,
                            Default = 50
                        },
                        new Parameter
                        {
                            In = ParameterIn.Query,
                            Name = "filter",
                            Description = "Il filtro testuale da applicare, eseguito sulle proprietà chiave e sulla proprietà identificata come 'descrittiva' del DTO",
                            Type = Primitive.FromType(typeof(string)).Type
                        },
                        new Parameter
                        {
                            In = ParameterIn.Query,
                            Name = "search",
                            Description = "Il filtro di ricerca da applicare, valido per tutte le proprietà del DTO, in formato JSON: vedi SearchGroupDTO. Per gli esempi fare riferimento al manuale \"SolnoVio - Utilizzo\".",
                            Type = Primitive.FromType(typeof(string)).Type,
                        }
                    })
                    .Response((int)StatusCodes.OK, r => r.Schema<WebApiDTO.LookupDTO>().Description("I dati (ed opzionalmente la struttura) della lookup specificata"))
                    .Response((int)StatusCodes.BadRequest, r => r.Description("Se il parametro obbligatorio 'lookupName' non è stato specificato"))
                    .Response((int)StatusCodes.NotFound, r => r.Description("Se la lookup specificata non è stata trovata"))
            ));
        }
    }
}
