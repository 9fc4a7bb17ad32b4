using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Reflection;
using ModuleCO.Tests;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Services.Managers.Testing;
using SolraDex.AlyCE.Shared.IoC;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using Xunit;

namespace ModuleMG.Tests
{
    /// <summary>
    /// The MG web modules' managers behind the licence check, as the controllers call them once
    /// the session is open: found in the container by their resource name, mapping entities to
    /// DTOs and back with the modules' AutoMapper profiles, and working through the MG biz and the
    /// DAL (the SQL Server provider answered in memory).
    /// </summary>
    [Collection("Session")]
    public class ManagerTests : IDisposable
    {
        private readonly CoSession _session;

        static ManagerTests()
        {
            // What BaseController's start does for the host's folder: the modules' registrations
            // fill the container and their profiles configure AutoMapper.
            Loader.CreateInstance<IIoCRegistration>("SolraDex.FenriVia.MG_TabelleModulo").Register(IoCContainer.Instance);
            Loader.CreateInstance<IIoCRegistration>("SolraDex.FenriVia.MG_WMSConnector").Register(IoCContainer.Instance);
            BaseManagerTests.ConfigureAutoMapper();
        }

        public ManagerTests()
        {
            _session = MgSession.CliFor(new CoSession())
                .Biz("RicalcoloPrezziMGBiz", "RicalcoloPrezziMG", "MG_TabelleModulo")
                .Entity("RicalcoloPrezziMG", "RicalcoloPrezziMGBiz", "MG_PREZZI", "*TipoListinoElaborato:System.Decimal:TIPO_LISTINO")
                .Biz("WMSCompanyConfigMGBiz", "WMSCompanyConfigMG", "MG_WMSConnector")
                .Entity("WMSCompanyConfigMG", "WMSCompanyConfigMGBiz", "WM00_CONFIG", "*Id:System.Int32:WM00_ID",
                    "DittaCg18:System.Decimal:WM00_DITTA_CG18", "Wabaseurl:System.String:WM00_WABASEURL", "Wautente:System.String:WM00_WAUTENTE",
                    "Wapassword:System.String:WM00_WAPASSWORD", "Tseambiente:System.String:WM00_TSEAMBIENTE", "Waambiente:System.String:WM00_WAAMBIENTE")
                .Open();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        private static IManager Manager(string resource, RequestContext context)
        {
            var manager = IoCContainer.Instance.Resolve<IManager>(resource);
            manager.Initialize(context);
            return manager;
        }

        private static object Invoke(object manager, string method, object argument)
        {
            try
            {
                return manager.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(manager, new[] { argument });
            }
            catch (TargetInvocationException e)
            {
                throw e.InnerException;
            }
        }

        [Fact]
        public void Cliente_IsReadAsACustomerWhateverTheKey_AndSentAsItsDTO()
        {
            FakeSql.Answer("CG44_CLIFOR", new object[] { "DittaCg18:Decimal", "TipoCf:Decimal", "CliFor:Decimal", "CodiceCg16:Int32" },
                new object[] { 1m, 0m, 57m, 410 }, new object[] { 1m, 1m, 57m, 411 });

            var result = Manager("Cliente", RequestContext.GetById).GetById(new GetByIdParams("57", new Dictionary<string, string> { { "DittaCg18", "1" } }));

            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            var dto = Assert.IsType<ClienteFornitoreMGDTO>(result.DTO);
            Assert.Equal(57m, dto.CliFor);
            Assert.Equal(0m, dto.TipoCf);
            var read = FakeSql.CommandsOn("FROM [CG44_CLIFOR]").First();
            Assert.Contains(read.Parameters.Cast<System.Data.SqlClient.SqlParameter>(), p => p.ParameterName.Contains("CG44_TIPOCF") && 0m.Equals(p.Value));
        }

        [Fact]
        public void Cliente_IsSentWithItsGoodsAndReturnsAccounts()
        {
            var cliente = new ClienteFornitoreMG
            {
                DittaCg18 = 1, TipoCf = 0, CliFor = 57,
                ContoMerce = new SolraDex.Alyante.CG_TabelleModulo.ContoPdcCG { Conto = "4001000000", Descr = "MERCI C/VENDITE" },
                ContoReso = new SolraDex.Alyante.CG_TabelleModulo.ContoPdcCG { Conto = "4005000000", Descr = "RESI SU VENDITE" }
            };

            var dto = Assert.IsType<ClienteFornitoreMGDTO>(Manager("Cliente", RequestContext.GetById).MapDTO(cliente));

            Assert.Equal(new[] { "4001000000", "MERCI C/VENDITE" }, new[] { dto.ContoMerce.Conto, dto.ContoMerce.Descr });
            Assert.Equal("4005000000", dto.ContoReso.Conto);
        }

        [Fact]
        public void RicalcoloPrezzi_GivesThePriceOfTheProcedureAsItsDTO()
        {
            FakeSql.Procedure("SPMG_PRIORPRSC", cmd =>
            {
                cmd.Param("RETURN_VALUE").Value = 0;
                cmd.Param("TIPO_LISTINO_ELABORATO").Value = 1m;
                cmd.Param("PREZZO_LORDO").Value = 20m;
                cmd.Param("PREZZO_NETTO").Value = 18m;
            });
            var manager = Manager("RicalcoloPrezziMG", RequestContext.Search);

            var result = (GetByIdResult)Invoke(manager, "RicalcoloPrezzi",
                new RicalcoloPrezziParams { Ditta = 1, DataElaborazione = new DateTime(2024, 6, 30), CodiceArticolo = "ART01" });

            var dto = Assert.IsType<RicalcoloPrezziMGDTO>(result.DTO);
            Assert.Equal(20m, dto.PrezzoLordo);
            Assert.Equal(18m, dto.PrezzoNetto);
            Assert.Equal("ART01", FakeSql.CommandsOn("SPMG_PRIORPRSC").Single().Parameter("CODICE_ARTICOLO"));
        }

        [Fact]
        public void WMSCompanyConfig_Create_StoresTheWmsAddressOfTheCompany()
        {
            var dto = new SolraDex.FenriVia.MG_WMSConnector.DTO.WMSCompanyConfigMGDTO
            {
                DittaCg18 = 1, FlgWmsattivo = 1, Tseambiente = "PROD", Waambiente = "WMS1", Wabaseurl = "http://127.0.0.1:8088/wms", Wautente = "erp", Wapassword = "pw"
            };

            var result = Manager("WMSCompanyConfigMG", RequestContext.Create).Create(new CreateParams(dto, null));

            Assert.Equal(HttpStatusCode.Created, result.StatusCode);
            var insert = FakeSql.CommandsOn("INSERT INTO WM00_CONFIG").Single();
            Assert.Equal("http://127.0.0.1:8088/wms", insert.Parameter("WM00_WABASEURL"));
            Assert.Equal(1m, insert.Parameter("WM00_DITTA_CG18"));
        }

        [Fact]
        public void WMSOperationsImport_HandsEachCompanysMovementsToTheImportProgram()
        {
            var dto = new WMSOperationsImportOpListDTO
            {
                WhMovMasterList = new List<WMSOperationsImportOpMasterDTO>
                {
                    new WMSOperationsImportOpMasterDTO { Company = 1, Whopertype = "CAR", WhMovDetailList = new List<WMSOperationsImportOpDetailDTO> { new WMSOperationsImportOpDetailDTO { Part = "ART01", Qty1 = 5 } } },
                    new WMSOperationsImportOpMasterDTO { Company = 2, Whopertype = "SCA" },
                }
            };
            var before = new HashSet<string>(Directory.GetFiles(Path.GetTempPath()));
            var manager = Manager("WMSOperationsImport", RequestContext.Insert);

            // The import program (MAGAZZINO\EXE\WMSOperationsImport.exe) is not installed here: its
            // start fails once the first company's file is written.
            Assert.ThrowsAny<Exception>(() => Invoke(manager, "ImportWMSOperations", dto));

            // The service names its file after a new guid.
            Guid id;
            var path = Directory.GetFiles(Path.GetTempPath()).Where(f => !before.Contains(f) && Guid.TryParse(Path.GetFileName(f), out id))
                .Single(f => File.ReadAllText(f).Contains("whMovMasterList"));
            var parts = File.ReadAllText(path).Split('\u0002');
            File.Delete(path);
            Assert.Contains("\"userName\":\"mario\"", parts[0]);
            Assert.Contains("\"part\":\"ART01\"", parts[1]);
            Assert.DoesNotContain("SCA", parts[1]);
        }
    }
}
