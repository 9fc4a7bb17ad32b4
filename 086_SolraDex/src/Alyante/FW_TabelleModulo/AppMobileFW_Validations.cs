namespace SolraDex.Alyante.FW_TabelleModulo
{
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.Alyante.FW_TabelleModulo;
    
    
    /// <summary>
    /// Validations for AppMobileFW.
    /// </summary>
    public class AppMobileFW_Validations
    {
        /// <summary>
        /// Default constructor.
        /// </summary>
        public AppMobileFW_Validations()
        {
        }
    }
}
