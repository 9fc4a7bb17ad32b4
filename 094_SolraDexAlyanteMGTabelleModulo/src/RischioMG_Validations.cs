namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System.Linq.Expressions;

    using SolraDex.AlyCE.DomainModel;


    /// <summary>
    /// Holds no validation rules yet. The constructor takes no arguments and does nothing, so
    /// creating an instance has no side effects.
    /// </summary>
    public class RischioMG_Validations
    {
        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="RischioMG_Validations" />.
        /// </summary>
        public RischioMG_Validations()
        {
        }
    }

}
