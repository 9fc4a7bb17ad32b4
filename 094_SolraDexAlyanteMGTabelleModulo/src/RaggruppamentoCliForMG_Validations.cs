namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System.Linq.Expressions;

    using SolraDex.AlyCE.DomainModel;


    /// <summary>
    /// Declares no validation rules for RaggruppamentoCliForMG. Creating an instance has no effect,
    /// so any checks must be added here explicitly.
    /// </summary>
    public class RaggruppamentoCliForMG_Validations
    {
        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="RaggruppamentoCliForMG_Validations" />.
        /// </summary>
        public RaggruppamentoCliForMG_Validations()
        {
        }
    }

}
