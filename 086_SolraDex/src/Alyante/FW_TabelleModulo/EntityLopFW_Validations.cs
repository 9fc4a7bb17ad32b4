namespace SolraDex.Alyante.FW_TabelleModulo
{
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.Alyante.FW_TabelleModulo;
    
    
    /// <summary>
    /// Validations for EntityLopFW.
    /// </summary>
    public class EntityLopFW_Validations
    {
        /// <summary>
        /// Default constructor.
        /// </summary>
        public EntityLopFW_Validations()
        {
        }
    }
}
