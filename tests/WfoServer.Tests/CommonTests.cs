using System;
using System.Collections.Generic;
using System.Xml.Linq;
using SolraDex.FenriVia.WFO.Common;
using Xunit;

namespace WfoServer.Tests
{
    /// <summary>
    /// 113's parameter and XML rules that every handler and manager reads its request through.
    /// </summary>
    public class CommonTests
    {
        private static readonly IDictionary<string, string> Params = new Dictionary<string, string>
        {
            { "TipoEntita", "ArticoloWFO" },
            { "filtro", "" },
            { "xmlEntita", "<![CDATA[<ENTITA tipo=\"ArticoloWFO\"/>]]>" },
            { "proprieta", "<![CDATA[{}]]>" },
        };

        [Fact]
        public void TakeParam_FindsTheKeyInAnyCase_AndUnwrapsTheEntityXml()
        {
            Assert.Equal("ArticoloWFO", Params.TakeParam("tipoEntita"));
            Assert.Equal("<ENTITA tipo=\"ArticoloWFO\"/>", Params.TakeParam("xmlEntita"));
            // Only the entity XML is unwrapped.
            Assert.Equal("<![CDATA[{}]]>", Params.TakeParam("proprieta"));
        }

        [Fact]
        public void TakeParam_RefusesAMissingOrEmptyMandatoryParameter()
        {
            Assert.Equal(string.Empty, Params.TakeParam("evento", false));
            Assert.Equal(string.Empty, Params.TakeParam("filtro", false));
            Assert.Contains("'evento' not found", Assert.Throws<ArgumentException>(() => Params.TakeParam("evento")).Message);
            Assert.Contains("'filtro' found, but value 'null'", Assert.Throws<ArgumentException>(() => Params.TakeParam("filtro")).Message);
        }

        [Fact]
        public void ToStringWithDeclaration_DeclaresUtf8_AndKeepsTheAccents()
        {
            var document = new XDocument(new XDeclaration("1.0", "utf-8", "yes"), new XElement("VALORI", "Qualità"));

            var text = document.ToStringWithDeclaration();

            Assert.StartsWith("<?xml version=\"1.0\" encoding=\"utf-8\" standalone=\"yes\"?>", text);
            Assert.Contains("<VALORI>Qualità</VALORI>", text);
        }
    }
}
