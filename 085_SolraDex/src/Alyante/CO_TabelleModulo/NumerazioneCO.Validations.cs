using SolraDex.Alyante.CO_TabelleModulo.Messages;
using System.Collections.Generic; using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    /// <summary>
    /// Validation logic for the Gestione Numerazioni entity
    /// </summary>
    public class NumerazioneCO_Validations
    {
        
        /// <summary>
        /// The class has only this empty constructor and defines no validation rules.
        /// </summary>
        public NumerazioneCO_Validations()
        {
        }
    }
}
