/*
 * Declares an empty class with no members, so it adds no validation rules.
 */
using System.ComponentModel.DataAnnotations;
using DataAnnotationsValidator;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    public class CliForClassificazioniMG_Validations
    {
    }
}
