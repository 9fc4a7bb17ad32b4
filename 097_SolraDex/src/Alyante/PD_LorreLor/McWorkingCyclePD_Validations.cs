using SolraDex.AlyCE;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.PD_LorreLor 
{
	/// <summary>
	/// This class defines the validations of the class SolraDex.Alyante.PD_LorreLor.McWorkingCyclePD.
	/// </summary>
	public class McWorkingCyclePD_Validations {
    
	}
}
