/*
 * Declares an empty class, so it adds no validation rules.
 */
using SolraDex.AlyCE.DomainModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.Alyante.MG_Documenti.Properties;

namespace SolraDex.Alyante.MG_Documenti
{
    public class DocumentoCorpoRateiMG_Validations
    {
    }
}
