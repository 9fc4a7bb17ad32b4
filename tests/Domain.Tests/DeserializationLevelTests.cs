using System.Linq;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Dal.DeserializationLevel;
using SolraDex.Alyante.Test;
using Xunit;

namespace Domain.Tests
{
    /// <summary>
    /// The deserialization level text ("which related entities to load") and the chain the DAL
    /// walks (internal relations in [ ], external ones in { }).
    /// </summary>
    public class DeserializationLevelTests
    {
        [Fact]
        public void Parse_GivesTheNestedChainOfInternalAndExternalRelations()
        {
            var chain = DeserializationLevelParser.Parse("[Righe[Lotti], Note]{Cliente{Agente}}");

            Assert.Equal(new[] { "Righe", "Note" }, chain.InternalRelationChain.Select(c => c.EntityName));
            Assert.Equal("Lotti", chain.InternalRelationChain[0].InternalRelationChain.Single().EntityName);
            Assert.Empty(chain.InternalRelationChain[1].InternalRelationChain);
            var cliente = chain.ExternalRelationChain.Single();
            Assert.Equal("Cliente", cliente.EntityName);
            Assert.Equal("Agente", cliente.ExternalRelationChain.Single().EntityName);
        }

        [Fact]
        public void Parse_ReadsBackTheTextsTheFrameworkWrites()
        {
            // The text written from a typed description, and the printed form of a chain.
            var written = new DeserializationLevelVisitor<Ordine>().VisitLevel(l => l.WithInternal(o => o.Righe));
            Assert.Equal("[Righe]", written);
            Assert.Equal("Righe", DeserializationLevelParser.Parse(written).InternalRelationChain.Single().EntityName);

            var printed = DeserializationLevelParser.Parse("Ordine[Righe, Note]{Cliente}").ToString();
            var reparsed = DeserializationLevelParser.Parse(printed);
            Assert.Equal("Ordine", reparsed.EntityName);
            Assert.Equal(new[] { "Righe", "Note" }, reparsed.InternalRelationChain.Select(c => c.EntityName));
            Assert.Equal("*", DeserializationLevelParser.Parse("{*}").ExternalRelationChain.Single().EntityName);
        }

        [Theory]
        [InlineData("[Righe")]
        [InlineData("{Cliente}[Righe]")]
        public void IsValid_MalformedText_IsRejected(string text)
        {
            Assert.False(DeserializationLevelParser.IsValid(text));
        }
    }
}
