/*
 * Declares an empty validations class that has no members and no behavior.
 */
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Shared;
using SolraDex.Alyante.CO_Extendibility;
namespace SolraDex.Alyante.MG_Documenti
{
    public class DocumentoCorpoPersonalizzatoMG_Validations
    {
    }
}
