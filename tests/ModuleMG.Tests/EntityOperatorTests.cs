using SolraDex.Alyante.MG_TabelleModulo;
using Xunit;

namespace ModuleMG.Tests
{
    /// <summary>
    /// The == and != operators of the MG entities that declare their own: a comparison
    /// with null answers without calling the operator again.
    /// </summary>
    public class EntityOperatorTests
    {
        [Fact]
        public void EqualityOperators_OfOptionAndAgentType_AnswerAgainstNull()
        {
            var opzione = new OpzioneMG { MG5E_OPZIONE = "ROSSO" };
            OpzioneMG nessunaOpzione = null;
            Assert.True(opzione != null);
            Assert.False(opzione == null);
            Assert.True(nessunaOpzione == null);

            var tipo = new TipoAgenteMG { Codice = TipoAgenteMG.CapoZona };
            TipoAgenteMG nessunTipo = null;
            Assert.True(tipo != null);
            Assert.False(tipo == null);
            Assert.True(nessunTipo == null);
        }
    }
}
