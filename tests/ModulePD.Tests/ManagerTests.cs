using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Net;
using System.Reflection;
using ModuleCO.Tests;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Managers.Testing;
using SolraDex.AlyCE.Shared.IoC;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.FenriVia.PD_LorreLor.Managers;
using SolraDex.FenriVia.PD_TabelleModulo.Controllers;
using SolraDex.FenriVia.PD_TabelleModulo.DTO;
using SolraDex.FenriVia.PD_TabelleModulo.Managers;
using Xunit;

namespace ModulePD.Tests
{
    /// <summary>
    /// The PD web modules' managers behind the licence check, as the controllers call them once the
    /// session is open: found in the container by their resource name, mapping entities to DTOs and
    /// back with the modules' AutoMapper profiles, and working through the PD biz and the DAL (the
    /// SQL Server provider answered in memory).
    /// </summary>
    [Collection("Session")]
    public class ManagerTests : IDisposable
    {
        private readonly PdSession _session;

        static ManagerTests()
        {
            // What BaseController's start does for the host's folder: the modules' registrations
            // fill the container and their profiles configure AutoMapper.
            Loader.CreateInstance<IIoCRegistration>("SolraDex.FenriVia.PD_TabelleModulo").Register(IoCContainer.Instance);
            Loader.CreateInstance<IIoCRegistration>("SolraDex.FenriVia.PD_LorreLor").Register(IoCContainer.Instance);
            BaseManagerTests.ConfigureAutoMapper();
        }

        public ManagerTests()
        {
            _session = new PdSession()
                .Biz("ProgettoPDBiz", "ProgettoPD", "PD_TabelleModulo")
                .Entity("ProgettoPD", "ProgettoPDBiz", "PD68_PROGETTI",
                    "#DittaCg18:System.Decimal:PD68_DITTA_CG18", "*CodProg:System.String:PD68_CODPROG",
                    "Descrprog:System.String:PD68_DESCRPROG", "Pd68Guid:System.Guid:PD68_GUID")
                .Entity("NodoPD", "ProgettoPDBiz", "PD0C_NODO",
                    "#DittaCg18:System.Decimal:PD0C_DITTA_CG18", "*CodProgPd68:System.String:PD0C_CODPROG_PD68",
                    "*CodNodo:System.String:PD0C_CODNODO", "Descr:System.String:PD0C_DESCR", "Pd0cGuid:System.Guid:PD0C_GUID")
                .Children("ProgettoPD", "Nodi", "NodoPD", "DittaCg18=DittaCg18", "CodProg=CodProgPd68")
                .Single("ProgettoPD", "PubblicazioneAttualeCO", "PubblicazioneAttualeCO", "Pd68Guid=Guid")
                .Biz("NodoPDBiz", "NodoPD", "PD_TabelleModulo")
                .Single("NodoPD", "PubblicazioneAttualeCO", "PubblicazioneAttualeCO", "Pd0cGuid=Guid")
                .Biz("PubblicazioneAttualeCOBiz", "PubblicazioneAttualeCO", "CO_Extendibility")
                .Entity("PubblicazioneAttualeCO", "PubblicazioneAttualeCOBiz", "HM38_GAMMADOCMAN", "*Guid:System.Guid:HM38_GUID")
                .Biz("CommessaPDBiz", "CommessaPD", "PD_TabelleModulo")
                .Entity("CommessaPD", "CommessaPDBiz", "PD25_COMMESSA",
                    "#DittaCg18:System.Decimal:PD25_DITTA_CG18", "*CodCommessa:System.String:PD25_CODCOMMESSA",
                    "*CodSotcomm:System.Decimal:PD25_CODSOTCOMM", "Descr:System.String:PD25_DESCR", "Pd25Guid:System.Guid:PD25_GUID")
                .Single("CommessaPD", "PubblicazioneAttualeCO", "PubblicazioneAttualeCO", "Pd25Guid=Guid")
                .Biz("TipoProgettoPDBiz", "TipoProgettoPD", "PD_TabelleModulo")
                .Entity("TipoProgettoPD", "TipoProgettoPDBiz", "PD1D_TIPIPROGETTO",
                    "*Codice:System.String:PD1D_CODICE", "Descr:System.String:PD1D_DESCR", "IndTipo:System.Decimal:PD1D_INDTIPO")
                .Biz("McItemPDBiz", "McItemPD", "PD_LorreLor")
                .Entity("McItemPD", "McItemPDBiz", "PLVW_ARTICOLI",
                    "Azienda:System.Decimal:Azienda", "Articolo:System.String:Codice_articolo",
                    "Variante:System.String:Codice_variante", "Descrizione:System.String:Descrizione")
                .Open();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        private static TManager Manager<TManager>(string resource, RequestContext context) where TManager : class, IManager
        {
            var manager = IoCContainer.Instance.Resolve<IManager>(resource);
            manager.Initialize(context);
            return Assert.IsType<TManager>(manager);
        }

        [Fact]
        public void Progetto_GetById_ReadsTheProjectOfTheCompanyWithItsNodes()
        {
            var guid = Guid.NewGuid();
            FakeSql.Answer("PD68_PROGETTI", new object[] { "DittaCg18:Decimal", "CodProg", "Descrprog", "Pd68Guid:Guid" },
                new object[] { 1m, "P01", "IMPIANTO NORD", guid });
            FakeSql.Answer("PD0C_NODO", new object[] { "DittaCg18:Decimal", "CodProgPd68", "CodNodo", "Descr", "Pd0cGuid:Guid" },
                new object[] { 1m, "P01", "N1", "PROGETTAZIONE", Guid.NewGuid() },
                new object[] { 1m, "P01", "N2", "MONTAGGIO", Guid.NewGuid() });

            var result = Manager<ProgettoPDManager>("Progetto", RequestContext.GetById).GetById(new GetByIdParams("P01", null));

            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            var dto = Assert.IsType<ProgettoPDDTO>(result.DTO);
            Assert.Equal("IMPIANTO NORD", dto.Descrprog);
            Assert.Equal(new[] { "N1", "N2" }, dto.Nodi.Select(n => n.CodNodo));
            Assert.All(dto.Nodi, n => Assert.Equal("P01", n.CodProgPd68));
            // The company of the key is the session's, the code the route's.
            var select = FakeSql.CommandsOn("FROM [PD68_PROGETTI]").First();
            Assert.Equal(new object[] { 1m, "P01" }, select.Parameters.Cast<SqlParameter>().Select(p => p.Value));
            // The project's publication in the document archive is looked up by its GUID.
            Assert.Contains(FakeSql.CommandsOn("FROM [HM38_GAMMADOCMAN]"), c => guid.Equals(c.Parameter("0_HM38_GUID")));
        }

        [Fact]
        public void Progetto_Create_StoresTheProjectAndPublishesIt()
        {
            var dto = new ProgettoPDDTO
            {
                DittaCg18 = 1,
                CodProg = "P07",
                Descrprog = "LINEA VERNICIATURA"
            };

            var result = Manager<ProgettoPDManager>("Progetto", RequestContext.Create).Create(new CreateParams(dto, null));

            Assert.Equal(HttpStatusCode.Created, result.StatusCode);
            var insert = FakeSql.CommandsOn("INSERT INTO PD68_PROGETTI").Single();
            Assert.Equal("P07", insert.Parameter("PD68_CODPROG"));
            Assert.Equal("LINEA VERNICIATURA", insert.Parameter("PD68_DESCRPROG"));
            // The new project is handed to the document archive, which looks for the active one.
            Assert.NotEmpty(FakeSql.CommandsOn("HM30_"));
        }

        [Fact]
        public void TipoProgetto_Create_StoresTheNewTypeUnderItsCode()
        {
            var dto = new TipoProgettoPDDTO { Codice = "IMP", Descr = "IMPIANTI", IndTipo = 1 };

            var result = Manager<TipoProgettoPDManager>("TipoProgettoPD", RequestContext.Create).Create(new CreateParams(dto, null));

            Assert.Equal(HttpStatusCode.Created, result.StatusCode);
            var insert = FakeSql.CommandsOn("INSERT INTO PD1D_TIPIPROGETTO").Single();
            Assert.Equal("IMP", insert.Parameter("PD1D_CODICE"));
            Assert.Equal("IMPIANTI", insert.Parameter("PD1D_DESCR"));
            Assert.Equal(1m, insert.Parameter("PD1D_INDTIPO"));
        }

        [Fact]
        public void Commessa_GetById_NeedsTheSubOrderOfTheKey()
        {
            FakeSql.Answer("PD25_COMMESSA", new object[] { "DittaCg18:Decimal", "CodCommessa", "CodSotcomm:Decimal", "Descr" },
                new object[] { 1m, "C-100", 2m, "COMMESSA CENTO/2" });
            var manager = Manager<CommessaPDManager>("CommessaPD", RequestContext.GetById);

            var dto = Assert.IsType<CommessaPDDTO>(manager.GetById(new GetByIdParams("C-100", new Dictionary<string, string> { { "CodSotcomm", "2" } })).DTO);

            Assert.Equal("COMMESSA CENTO/2", dto.Descr);
            Assert.Throws<SolraDex.AlyCE.Services.Common.Exceptions.BadRequestException>(() => manager.GetById(new GetByIdParams("C-100", null)));
        }

        [Fact]
        public void Nodo_GetById_ReadsTheNodeByItsCodeInTheProjectOfTheRoute()
        {
            FakeSql.Answer("PD0C_NODO", new object[] { "DittaCg18:Decimal", "CodProgPd68", "CodNodo", "Descr", "Pd0cGuid:Guid" },
                new object[] { 1m, "P01", "N2", "MONTAGGIO", Guid.NewGuid() });
            // The route ProgettoPD/{codProg}/Nodo/{id} moves the project code into the query and hands
            // the request on to the node's GetById route, which takes its parameters from the controller.
            var controller = new NodoController { Context = new Nancy.NancyContext { Request = new Nancy.Request("GET", new Nancy.Url { Path = "/v1/DITTA1/Nodo/N2" }) } };
            controller.Request.Query.CodProgPd68 = "P01";
            var parameters = (IDictionary<string, string>)typeof(NodoController)
                .GetMethod("GetAdditionalParameters", BindingFlags.Instance | BindingFlags.NonPublic)
                .Invoke(controller, new object[] { RequestContext.GetById });

            var result = Manager<NodoManager>("Nodo", RequestContext.GetById).GetById(new GetByIdParams("N2", parameters));

            Assert.Equal("MONTAGGIO", Assert.IsType<NodoPDDTO>(result.DTO).Descr);
            var select = FakeSql.CommandsOn("FROM [PD0C_NODO]").First();
            Assert.Equal(new object[] { 1m, "N2", "P01" }, select.Parameters.Cast<SqlParameter>().Select(p => p.Value).OrderBy(v => v.ToString()));
        }

        [Fact]
        public void McItem_Search_ReadsTheItemsViewWithTheCriteriaAsParameters()
        {
            FakeSql.Answer("PLVW_ARTICOLI", new object[] { "Azienda:Decimal", "Articolo", "Variante", "Descrizione" },
                new object[] { 1m, "ART-1", "", "VITE M6" }, new object[] { 1m, "ART-2", "", "DADO M6" });
            var search = new SearchGroupDTO { Items = new List<SearchElementDTO> { new SearchElementDTO("Articolo", "ART-2") } };

            var result = Manager<McItemPDManager>("McItemPD", RequestContext.Search).Search(new SearchParams(search, null));

            var dto = Assert.IsType<SearchResultDTO<McItemPDDTO>>(result.DTO).Data.Single();
            Assert.Equal("DADO M6", dto.Descrizione);
            var select = FakeSql.CommandsOn("FROM [PLVW_ARTICOLI]").Single();
            Assert.Equal("ART-2", select.Parameters.Cast<SqlParameter>().Single().Value);
        }
    }
}
