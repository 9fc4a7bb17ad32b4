using System;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.Alyante.CO_Extendibility.Services;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.BuiltinStartUp;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using Xunit;

namespace SolraDex.Alyante.DmsTest
{
    /// <summary>
    /// A document of a test component ("DmsTest") that is published to the document archive: it
    /// holds its current publication (PubblicazioneAttualeCO) under its Guid.
    /// </summary>
    [DataContract(IsReference = true)]
    public class Documento : BaseEntity, IWithPubblicazioneAttuale, IEntityWithTypedKey<Documento.DocumentoKey>
    {
        private Guid _guid = Guid.NewGuid();
        private PubblicazioneAttualeCO _pubblicazione;

        [DataMember]
        public Guid Guid
        {
            get { return _guid; }
            set { if (!Equals(value, _guid)) { OnPropertyChanging("Guid"); _guid = value; OnPropertyChanged("Guid"); } }
        }

        [DataMember]
        [InternalSingleRelation]
        public PubblicazioneAttualeCO PubblicazioneAttualeCO
        {
            get { return _pubblicazione; }
            set { if (!Equals(value, _pubblicazione)) { OnPropertyChanging("PubblicazioneAttualeCO"); _pubblicazione = value; OnPropertyChanged("PubblicazioneAttualeCO"); } }
        }

        internal PubblicazioneAttualeCO RemovedPubblicazioneAttualeCO { get; set; }

        public int EntityCode { get; set; }
        public string EntityName { get { return "Documento"; } }
        public object[] AdditionalParams { get { return new object[] { "FTV" }; } }
        IPubblicazioneAttualeContract IWithPubblicazioneAttuale.PubblicazioneAttuale { get { return PubblicazioneAttualeCO; } }
        public event EventHandler<PubblicazioneEventArgs> OnPubblicazioneAttualePropertyChanged;

        public new DocumentoKey CurrentKey { get { return (DocumentoKey)((IEntityWithKey)this).CurrentKey; } }

        public override IEntityKey CreateKey() { return new DocumentoKey(); }
        public override IEntityKey CreateKey(IEntity currentEntity) { return new DocumentoKey((Documento)currentEntity); }

        public class DocumentoKey : BaseKey
        {
            private Guid _guid;
            public DocumentoKey() { }
            public DocumentoKey(Documento owner) : base(owner) { }

            public Guid Guid
            {
                get { return EntityOwner != null ? ((Documento)EntityOwner).Guid : _guid; }
                set { _guid = value; if (EntityOwner != null) ((Documento)EntityOwner).Guid = value; }
            }
        }
    }
}

namespace ModuleCO.Tests
{
    using SolraDex.Alyante.DmsTest;

    /// <summary>
    /// The document-archive service of CO_Extendibility (DMSService, found by BizFactory through
    /// IDMSService): it reads which archive is active and the entity's synchronisation mode, asks
    /// the archive's COM server (through the session's VB6 bridge) for its configuration, writes the
    /// publication row and reloads the publication into the entity.
    /// </summary>
    [Collection("Session")]
    public class DmsTests : IDisposable
    {
        private readonly CoSession _session;

        static DmsTests()
        {
            // The metadata names the test component's assemblies after it: here they are this one.
            AppDomain.CurrentDomain.AssemblyResolve += (sender, args) =>
            {
                var name = new AssemblyName(args.Name).Name;
                return name == "SolraDex.Alyante.DmsTest" || name == "SolraDex.Alyante.Biz.DmsTest" ? typeof(DmsTests).Assembly : null;
            };
        }

        public DmsTests()
        {
            _session = new CoSession()
                .Biz("DocumentoBiz", "Documento", "DmsTest")
                .Entity("Documento", "DocumentoBiz", "DOC_TESTATA", "*Guid:System.Guid:DOC_GUID")
                .Single("Documento", "PubblicazioneAttualeCO", "PubblicazioneAttualeCO", "Guid=Guid")
                .Biz("PubblicazioneAttualeCOBiz", "PubblicazioneAttualeCO", "CO_Extendibility")
                .Entity("PubblicazioneAttualeCO", "PubblicazioneAttualeCOBiz", "HM38_GAMMADOCMAN",
                    "*Guid:System.Guid:HM38_GUID", "Protocollo:System.String:HM38_PROTOCOLLO")
                .Open();
            // The VB6 bridge of the session, opened with the application user's password.
            FakeSql.Answer("FW07_PWD", new object[] { "FW07_PWD", "FW07_USERNAME" }, new object[] { "apppwd", "mario" });
            SessionUtils.AddComWrapper();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        [Fact]
        public void PublishDeferred_OnDemand_WritesThePublicationRowAndReloadsIt()
        {
            var documento = new Documento { EntityCode = 3 };
            // KNOS is the active archive; documents of entity 3 synchronise on demand (2).
            FakeSql.Answer("HM30_TIPOARCH = 1", new object[] { "HM30_TIPOARCH:Int32" }, new object[] { 1 });
            FakeSql.Answer("HM36_DEFCONFIGURAZIONE", new object[] { "HM36_FLGTIPELAB:Byte" }, new object[] { (byte)2 });
            IWithPubblicazioneAttuale published = documento;

            new BizFactory().CreateService<IDMSService>().PublishDeferred(ref published);

            var configuration = FakeSql.CommandsOn("HM36_DEFCONFIGURAZIONE").Single();
            Assert.Equal(3, configuration.Parameter("EntityCode"));
            Assert.Equal("1", configuration.Parameter("Ditta"));
            var insert = FakeSql.CommandsOn("INSERT INTO HM38_GAMMADOCMAN").Single();
            Assert.Equal(3, insert.Parameter("EntityCode"));
            Assert.Equal(documento.Guid, insert.Parameter("Guid"));
            // The publication is read back by the Guid of the document.
            Assert.Equal(documento.Guid, FakeSql.CommandsOn("FROM [HM38_GAMMADOCMAN]").Last().Parameter("0_HM38_GUID"));
        }

        [Fact]
        public void SetProtocollo_WithoutPublication_AttachesANewOneUnsaved()
        {
            var documento = new Documento { EntityCode = 3 };
            IWithPubblicazioneAttuale published = documento;

            new BizFactory().CreateService<IDMSService>().SetProtocollo(ref published, "PROT/2024/7");

            Assert.Equal("PROT/2024/7", documento.PubblicazioneAttualeCO.Protocollo);
            Assert.Equal(documento.Guid, documento.PubblicazioneAttualeCO.Guid);
            Assert.Empty(FakeSql.CommandsOn("HM38_GAMMADOCMAN"));
        }

        [Fact]
        public void SetProtocollo_PublicationAlreadyInTheArchive_KeepsItsProtocol()
        {
            var documento = new Documento { EntityCode = 3, PubblicazioneAttualeCO = new PubblicazioneAttualeCO { Idknos = 12, Protocollo = "PROT/1" } };
            IWithPubblicazioneAttuale published = documento;

            new BizFactory().CreateService<IDMSService>().SetProtocollo(ref published, "PROT/2");

            Assert.Equal("PROT/1", documento.PubblicazioneAttualeCO.Protocollo);
        }
    }
}
