namespace SolraDex.Alyante.FW_TabelleModulo
{
    using SolraDex.AlyCE.DomainModel;
    using System.ComponentModel.DataAnnotations;
    
    
    /// <summary>
    /// Validations for GruppoFW.
    /// </summary>
    public class GruppoFW_Validations
    {
        /// <summary>
        /// Default constructor.
        /// </summary>
        public GruppoFW_Validations()
        {
        }
    }
}
