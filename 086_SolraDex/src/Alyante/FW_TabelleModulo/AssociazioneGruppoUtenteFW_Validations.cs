namespace SolraDex.Alyante.FW_TabelleModulo
{
    using SolraDex.AlyCE.DomainModel;
    using System.ComponentModel.DataAnnotations;
    
    
    /// <summary>
    /// Validations for AssociazioneGruppoUtenteFW.
    /// </summary>
    public class AssociazioneGruppoUtenteFW_Validations
    {
        /// <summary>
        /// Default constructor.
        /// </summary>
        public AssociazioneGruppoUtenteFW_Validations()
        {
        }
    }
}
