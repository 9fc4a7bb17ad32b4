/*
 * Declares a validation class that has only a parameterless constructor and no other members.
 */
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_Documenti
{
    public class DocumentoTestataProgettiMG_Validations
    {
        #region Construttori

        public DocumentoTestataProgettiMG_Validations()
        {
        }

        #endregion
    }
}
