using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Reflection;
using System.IO;
using System.Net.Sockets;
using System.Threading.Tasks;
using Domain.Tests;
using SolraDex.Alyante.Test;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Managers.Testing;
using SolraDex.AlyCE.Shared.IoC;
using SolraDex.FenriVia.OR_Ordini;
using Xunit;

namespace Services.Tests
{
    /// <summary>
    /// The module's manager run behind the licence check, as the controllers call it once the session
    /// is open: found in the container by its resource name, mapping entities to DTOs and back with the
    /// module's AutoMapper profile, and reading, searching and validating through the biz (the SQL
    /// Server provider answered in memory, tests/Domain.Tests/FakeDb.cs).
    /// </summary>
    [Collection("Session")]
    public class ManagerTests : IDisposable
    {
        private static readonly object[] OrdineColumns = { "Numero:Decimal", "Cliente", "Totale:Decimal" };

        static ManagerTests()
        {
            // The metadata of the test module names its entities' and biz's assemblies
            // SolraDex.Alyante.Test and SolraDex.Alyante.Biz.Test: here both are the web module.
            AppDomain.CurrentDomain.AssemblyResolve += (sender, args) =>
            {
                var name = new AssemblyName(args.Name).Name;
                return name == "SolraDex.Alyante.Test" || name == "SolraDex.Alyante.Biz.Test" ? typeof(OrdineManager).Assembly : null;
            };
            // What BaseController's start does for the host's folder: the module's registration
            // fills the container and its profiles configure AutoMapper.
            Loader.CreateInstance<IIoCRegistration>("SolraDex.FenriVia.OR_Ordini").Register(IoCContainer.Instance);
            BaseManagerTests.ConfigureAutoMapper();
        }

        public ManagerTests()
        {
            TestSession.Open();
        }

        public void Dispose()
        {
            TestSession.Close();
        }

        private static IManager Manager(RequestContext context)
        {
            var manager = IoCContainer.Instance.Resolve<IManager>("Ordine");
            manager.Initialize(context);
            return manager;
        }

        [Fact]
        public void Manager_found_by_resource_name_reads_the_entity_and_maps_it_to_its_DTO()
        {
            FakeDatabase.Answer("ORD_TESTATA", OrdineColumns, new object[] { 7m, "ROSSI", 12.5m });
            var manager = Manager(RequestContext.GetById);
            Assert.IsType<OrdineManager>(manager);

            var result = manager.GetById(new GetByIdParams("7", null));

            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            var dto = Assert.IsType<OrdineDTO>(result.DTO);
            Assert.Equal(7m, dto.Numero);
            Assert.Equal("ROSSI", dto.Cliente);
            Assert.Equal(12.5m, dto.Totale);
            Assert.Contains(FakeDatabase.CommandsOn("ORD_TESTATA").Single().Parameters.Cast<System.Data.Common.DbParameter>(), p => 7m.Equals(p.Value));
        }

        [Fact]
        public void A_missing_entity_gives_404()
        {
            FakeDatabase.Answer("ORD_TESTATA", OrdineColumns);

            var result = Manager(RequestContext.GetById).GetById(new GetByIdParams("9", null));

            Assert.Null(result.DTO);
            Assert.Equal(HttpStatusCode.NotFound, result.StatusCode);
        }

        [Fact]
        public void Search_filters_through_the_biz_by_the_entity_property_of_the_DTO_property()
        {
            FakeDatabase.Answer("ORD_TESTATA", OrdineColumns, new object[] { 7m, "ROSSI", 12.5m }, new object[] { 8m, "ROSSI", null });
            var search = new SearchGroupDTO { PageSize = 10, PageNumber = 1 };
            search.Items.Add(new SearchElementDTO { PropertyName = "Cliente", Comparer = SearchComparer.Equal, Value = "ROSSI" });

            var result = Manager(RequestContext.Search).Search(new SearchParams(search, null));

            var data = ((SearchResultDTO<OrdineDTO>)result.DTO).Data;
            Assert.Equal(new[] { 7m, 8m }, data.Select(d => d.Numero));
            var query = FakeDatabase.CommandsOn("ORD_TESTATA").Single();
            Assert.Contains("ORD_CLIENTE", query.CommandText);
            Assert.Contains(query.Parameters.Cast<System.Data.Common.DbParameter>(), p => "ROSSI".Equals(p.Value));
        }

        [Fact]
        public void Search_on_a_property_the_DTO_does_not_map_is_a_bad_request()
        {
            var search = new SearchGroupDTO();
            search.Items.Add(new SearchElementDTO { PropertyName = "Sconto", Comparer = SearchComparer.Equal, Value = "1" });

            Assert.Throws<SolraDex.AlyCE.Services.Common.Exceptions.BadRequestException>(() => Manager(RequestContext.Search).Search(new SearchParams(search, null)));
        }

        [Fact]
        public void Validate_maps_the_DTO_with_its_rows_onto_the_stored_entity_and_reports_the_biz_errors()
        {
            FakeDatabase.Answer("ORD_TESTATA", OrdineColumns, new object[] { 8m, "ROSSI", null });
            var manager = Manager(RequestContext.Validate);

            var valid = manager.MapDTO("{\"Numero\":8,\"Cliente\":\"BIANCHI\",\"Righe\":[{\"NumeroOrdine\":8,\"Riga\":1,\"Articolo\":\"A1\"}]}", false);
            var ok = manager.Validate(new ValidateParams(valid, null));
            Assert.Equal(HttpStatusCode.OK, ok.StatusCode);

            var invalid = manager.MapDTO("{\"Numero\":8,\"Righe\":[]}", false);
            var refused = manager.Validate(new ValidateParams(invalid, null));
            Assert.NotEqual(HttpStatusCode.OK, refused.StatusCode);
            var messages = ((ValidateDTO)refused.DTO).Items;
            Assert.Contains(messages, m => m.IsError);
        }

        [Fact]
        public void The_DTO_rows_become_entity_rows_through_the_profile_resolver()
        {
            var manager = Manager(RequestContext.Create);
            var dto = manager.MapDTO("{\"Numero\":8,\"Cliente\":\"BIANCHI\",\"Righe\":[{\"NumeroOrdine\":8,\"Riga\":1,\"Articolo\":\"A1\"},{\"NumeroOrdine\":8,\"Riga\":2,\"Articolo\":\"B2\"}]}", false);

            var entity = (Ordine)manager.MapEntity(dto, new Ordine());

            Assert.Equal("BIANCHI", entity.Cliente);
            Assert.Equal(new[] { "A1", "B2" }, entity.Righe.Select(r => r.Articolo));
            var back = (OrdineDTO)manager.MapDTO(entity);
            Assert.Equal(new[] { 1, 2 }, back.Righe.Select(r => r.Riga));
        }
        private static readonly object[] NotifyColumns = { "FW7B_URL", "FW7B_INDREQUESTTYPE:Byte", "FW7D_ID_FW8H:Int32" };

        private static INotifyManager NotifyManager()
        {
            // Registered by its application and notify names, as NotifyController finds it.
            return IoCContainer.Instance.Resolve<INotifyManager>("ORDINICreato");
        }

        [Fact]
        public void Notify_posts_the_body_to_the_configured_url()
        {
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            var port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            var url = "http://127.0.0.1:" + port + "/ordini/";
            using (var listener = new HttpListener())
            {
                listener.Prefixes.Add(url);
                listener.Start();
                var received = Task.Run(() =>
                {
                    var context = listener.GetContext();
                    string body;
                    using (var reader = new StreamReader(context.Request.InputStream)) body = reader.ReadToEnd();
                    var call = context.Request.HttpMethod + " " + context.Request.Url.AbsolutePath + " " + body;
                    context.Response.StatusCode = 200;
                    context.Response.Close();
                    return call;
                });
                FakeDatabase.Answer("FW7A_APPS", NotifyColumns, new object[] { url + "creato", (byte)RequestType.Post, 3 });

                var result = NotifyManager().Notify(new NotifyParams(null) { SourceBody = "{\"numero\":8}" });

                Assert.Equal(HttpStatusCode.OK, result.StatusCode);
                Assert.True(received.Wait(10000));
                Assert.Equal("POST /ordini/creato {\"numero\":8}", received.Result);
                var query = FakeDatabase.CommandsOn("FW7A_APPS").Single();
                Assert.Equal("ORDINI", query.Parameter("AppName"));
                Assert.Equal("Creato", query.Parameter("NotifyName"));
            }
        }

        [Fact]
        public void Notify_not_configured_or_not_active_sends_nothing()
        {
            // The port of the URL answers nothing: a call would fail the result with 400.
            FakeDatabase.Answer("FW7A_APPS", NotifyColumns, new object[] { "http://127.0.0.1:9/ordini/creato", (byte)RequestType.Post, null });
            Assert.Equal(HttpStatusCode.Forbidden, NotifyManager().Notify(new NotifyParams(null)).StatusCode);

            FakeDatabase.Answer("FW7A_APPS", NotifyColumns);
            Assert.Equal(HttpStatusCode.BadRequest, NotifyManager().Notify(new NotifyParams(null)).StatusCode);
        }
    }
}
