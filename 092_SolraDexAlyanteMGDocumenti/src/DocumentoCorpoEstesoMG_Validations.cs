/*
 * Validations holder for DocumentoCorpoEstesoMG that declares only a parameterless constructor.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    public class DocumentoCorpoEstesoMG_Validations
    {
        public DocumentoCorpoEstesoMG_Validations() { }
    }
}
