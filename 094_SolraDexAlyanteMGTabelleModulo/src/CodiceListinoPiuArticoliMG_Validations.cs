namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System.Linq.Expressions;

    using SolraDex.AlyCE.DomainModel;


    /// <summary>
    /// Currently defines no validation rules for CodiceListinoPiuArticoliMG. The parameterless
    /// constructor is empty, so instances carry no state or checks.
    /// </summary>
    public class CodiceListinoPiuArticoliMG_Validations
    {
        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="CodiceListinoPiuArticoliMG_Validations" />.
        /// </summary>
        public CodiceListinoPiuArticoliMG_Validations()
        {
        }
    }

}
