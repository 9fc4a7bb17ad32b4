// The parts of the article variant code, as the variant control builds them from the variant configurations.
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.UI.Components;
using Xunit;

namespace UI.Tests
{
    public class VarianteTests
    {
        private class Config : IConfigVarianteContract
        {
            public string CodiceVariante { get; set; }
            public string Descrizione { get; set; }
            public int TypeIndex { get; set; }
            public int Size { get; set; }
            public int Numint { get; set; }
            public int Numdec { get; set; }
            public bool Automatica { get; set; }
            public bool RichiestaConferma { get; set; }
            public bool AperturaOpzioniGesColl { get; set; }
            public bool HaveRaggruppamento { get; set; }
            public string CodiceRaggruppamento { get; set; }
            public bool IsMandatory { get; set; }
            public bool HaveDefaultValue { get; set; }
            public string DefaultValue { get; set; }
            public bool RiservataPerConfigurazione { get; set; }
            public bool Enabled { get; set; }
            public object Clone() { return MemberwiseClone(); }
        }

        [Fact]
        public void TheDecimalCommaFollowsTheIntegerDigitsOfANumericPart()
        {
            // Three integer digits and two decimals; then a numeric part with no integer digits, which
            // the article check reads as a plain number.
            Assert.Equal("___,__", new MultiTextVariante(new Config { TypeIndex = 1, Size = 6, Numint = 3, Numdec = 2 }).Placeholder);
            Assert.Equal("____", new MultiTextVariante(new Config { TypeIndex = 1, Size = 4 }).Placeholder);
        }
    }
}
