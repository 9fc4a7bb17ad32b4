using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    #region Document Validations Class

    public partial class Raggruppamento3MG_Validations
    {


        #region Object Validations
        #endregion Object Validations
    }
    #endregion 
}
