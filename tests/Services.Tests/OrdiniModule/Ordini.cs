// The web module of the test module's orders (Ordine with its rows RigaOrdine): the resource
// "Ordine" served under v1 by OrdineController and OrdineManager.
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.Serialization;
using AutoMapper;
using Nancy.Swagger.Services;
using RestSharp;
using SolraDex.Alyante.Test;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.AlyCE.Services.Common.Resolvers;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Services.Managers.IoC;
using WebApi.Shared;

[assembly: AssemblyMetadata("webapi:license", "SolraDex.FenriVia.OR_Ordini")]

namespace SolraDex.FenriVia.OR_Ordini
{
    [DataContract(Namespace = "")]
    public class OrdineDTO : BaseDTO
    {
        [DataMember]
        public decimal Numero { get; set; }

        [DataMember]
        public string Cliente { get; set; }

        [DataMember]
        public decimal? Totale { get; set; }

        [DataMember]
        public List<RigaOrdineDTO> Righe { get; set; }
    }

    [DataContract(Namespace = "")]
    public class RigaOrdineDTO : BaseDTO
    {
        [DataMember]
        public decimal NumeroOrdine { get; set; }

        [DataMember]
        public int Riga { get; set; }

        [DataMember]
        public string Articolo { get; set; }
    }

    public class OrdineController : V1Controller
    {
        public OrdineController()
        {
        }

        internal OrdineController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
        }
    }

    /// <summary>The Swagger description of the Ordine resource.</summary>
    public class OrdineMetadataController : V1MetadataController<OrdineDTO>
    {
        public OrdineMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
            : base(new OrdineController(true), modelCatalog, tagCatalog, searcher)
        {
        }
    }

    public class OrdineManager : BaseManager<OrdineDTO>
    {
        public override string RootEntityName
        {
            get { return "Ordine"; }
        }
    }

    /// <summary>
    /// Tells the URL configured for the application ORDINI and the notify Creato that an order was
    /// created; the request's body is sent on as it came.
    /// </summary>
    public class OrdineCreatoNotifyManager : BaseNotifyManager
    {
        public override string AppName
        {
            get { return "ORDINI"; }
        }

        public override string NotifyName
        {
            get { return "Creato"; }
        }

        public override void HandleRequestBody(IRestRequest request, NotifyParams @params)
        {
            request.AddParameter("application/json", @params.SourceBody, ParameterType.RequestBody);
        }
    }

    public class OrdineDTOProfile : BaseProfile
    {
        public OrdineDTOProfile()
        {
            CreateMap<Ordine, OrdineDTO>()
                .ReverseMap()
                .ForMember(entity => entity.Righe, expr => expr.ResolveUsing<RigaOrdineSetResolver, IEnumerable<IDTO>>(src => src.Righe));
            CreateMap<RigaOrdine, RigaOrdineDTO>().ReverseMap();
        }

        private class RigaOrdineSetResolver : BaseEntitySetResolver<RigaOrdineSet, RigaOrdine>
        {
        }
    }

    public class Registration : BaseRegistration
    {
    }
}
