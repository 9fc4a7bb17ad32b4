using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Resources;
namespace SolraDex.Alyante.MG_Documenti
{
    /// <summary>
    /// Description of <see cref="DocumentoCorpoLottoMG_Validations"/>.
    /// </summary>
    public class DocumentoCorpoLottoMG_Validations
    {
        /// <summary>Initializes a new instance of the <see cref="DocumentoCorpoLottoMG_Validations"/> class.</summary>
        public DocumentoCorpoLottoMG_Validations() { }
    }
}
