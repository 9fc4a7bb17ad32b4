/*
 * An empty class whose only member is a parameterless constructor, with no validation logic or
 * state.
 */
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_Documenti
{
    #region DocumentoDatiAccompagnamentoMG_Validations Class
    public class DocumentoDatiAccompagnamentoMG_Validations 
    {
        #region Costructors
        public DocumentoDatiAccompagnamentoMG_Validations() 
        {
        }
        #endregion
    }
    #endregion
}
