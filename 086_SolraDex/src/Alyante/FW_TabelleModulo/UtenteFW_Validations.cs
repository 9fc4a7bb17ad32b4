namespace SolraDex.Alyante.FW_TabelleModulo
{
    using SolraDex.AlyCE.DomainModel;
    using System.ComponentModel.DataAnnotations;
    
    
    /// <summary>
    /// Validations for UtenteFW.
    /// </summary>
    public class UtenteFW_Validations
    {
        /// <summary>
        /// Default constructor.
        /// </summary>
        public UtenteFW_Validations()
        {
        }
    }
}
