using SolraDex.AlyCE.Shared.MultiCompany;
using SolraDex.AlyCE.Shared.MultiCompany.CustomTableTypes;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared;
using SolraDex.Alyante.MG_TabelleModulo.Contracts;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
	/// Validazioni dell'entità ContrattoMG
    /// </summary>
    public class ContrattoMG_Validations
    {    
        
    }
}
