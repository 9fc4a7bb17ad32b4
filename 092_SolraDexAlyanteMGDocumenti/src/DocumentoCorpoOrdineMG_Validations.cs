/*
 * Declares a public class in the same namespace that has no fields, methods or state of its own.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    #region usings

    using System.ComponentModel.DataAnnotations;
    using SolraDex.AlyCE;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.Alyante.CO_Extendibility;
    using SolraDex.Alyante.MG_TabelleModulo;
    #endregion

    public class DocumentoCorpoOrdineMG_Validations
    {
    }
}
