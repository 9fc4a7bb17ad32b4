using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Biz.Extension;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.Test;
using Xunit;

namespace Domain.Tests
{
    /// <summary>
    /// BizFactory finds the biz of an interface (through the metadata, or by the assembly-name rule
    /// for services) and BaseBiz reads, publishes and deletes through the biz's DAL.
    /// </summary>
    [Collection("Session")]
    public class BizTests : IDisposable
    {
        private static readonly object[] OrdineColumns = { "Numero:Decimal", "Cliente", "Totale:Decimal" };

        public BizTests()
        {
            TestSession.Open();
        }

        public void Dispose()
        {
            TestSession.Close();
        }

        [Fact]
        public void BizFactory_CreatesTheBizOfAnInterfaceAndItsService()
        {
            IBizFactory factory = new BizFactory();

            // IOrdineBiz -> OrdineBiz in the metadata -> SolraDex.Alyante.Biz.Test.OrdineBiz.
            Assert.IsType<SolraDex.Alyante.Biz.Test.OrdineBiz>(factory.CreateBiz<IOrdineBiz>());
            // A service: the interface's assembly Domain.Tests gives Domain.Biz.Tests.StampaOrdiniService.
            var service = factory.CreateService<IStampaOrdiniService>();
            Assert.Equal("Domain.Biz.Tests.StampaOrdiniService", service.GetType().FullName);
            Assert.Equal("ORDINE 7", service.Stampa(7));
            // An unknown biz name is refused with the code's error.
            Assert.Throws<AlyCEException>(() => factory.CreateBiz("NessunoBiz"));
        }

        [Fact]
        public void BaseBiz_ReadsPublishesAndDeletesThroughTheDal()
        {
            FakeDatabase.Answer("ORD_TESTATA", OrdineColumns, new object[] { 7m, "ROSSI", 12.5m });
            var biz = new BizFactory().CreateBiz<IOrdineBiz>();

            var ordine = biz.Read(new Ordine.OrdineKey { Numero = 7 });
            Assert.Equal("ROSSI", ordine.Cliente);

            var nuovo = biz.CreateEntity();
            nuovo.Numero = 8;
            nuovo.Cliente = "BIANCHI";
            Assert.True(biz.Publish(nuovo));
            Assert.Equal("BIANCHI", FakeDatabase.CommandsOn("INSERT INTO ORD_TESTATA").Single().Parameter("ORD_CLIENTE"));

            Assert.True(biz.Delete(ordine));
            Assert.Equal(7m, FakeDatabase.CommandsOn("DELETE FROM ORD_TESTATA").Single().Parameter("0_ORD_NUMERO"));
        }

        [Fact]
        public void BaseBiz_InvalidEntity_IsNotWritten()
        {
            var biz = new BizFactory().CreateBiz<IOrdineBiz>();
            var nuovo = biz.CreateEntity();
            nuovo.Numero = 8;

            Assert.False(biz.Publish(nuovo));
            Assert.Empty(FakeDatabase.CommandsOn("INSERT"));
        }

        [Fact]
        public void BaseBiz_AValidateExtensionThatFails_StopsThePublish()
        {
            var biz = new BizFactory().CreateBiz<IOrdineBiz>();
            // A validate extension registered for the biz, whose own run fails.
            var known = Guid.NewGuid();
            FakeDatabase.Answer("FW_ExtensionDetails",
                new object[] { "Id:Guid", "ExtendedInterfaceFullName", "TargetType", "AssemblyName", "FullClassName", "ExtensibleKnownInterfaceId:Guid",
                    "Priority:Int16", "IsRemoved:Boolean", "KnownId:Guid", "ObjectTypeId:Int32", "InterfaceFullName", "TargetGroupCode" },
                new object[] { Guid.NewGuid(), typeof(IBizValidateExtender<Ordine>).ToString(), biz.GetType().ToString(), typeof(FailingOrdineValidator).Assembly.GetName().Name,
                    typeof(FailingOrdineValidator).FullName, known, (short)0, false, known, 0, typeof(IBizValidateExtender<>).FullName, "BIZ" });
            var nuovo = biz.CreateEntity();
            nuovo.Numero = 8;
            nuovo.Cliente = "BIANCHI";

            Assert.False(biz.Publish(nuovo));
            Assert.Empty(FakeDatabase.CommandsOn("INSERT"));
        }
    }

    public class FailingOrdineValidator : IBizValidateExtender<Ordine>
    {
        public IEnumerable<ValidationResult> Validate(BizExtenderArgs<Ordine> validationContext)
        {
            throw new InvalidOperationException("validator down");
        }
    }
}

namespace Domain.Biz.Tests
{
    public class StampaOrdiniService : IStampaOrdiniService
    {
        public string Stampa(decimal numero)
        {
            return "ORDINE " + numero;
        }
    }
}
