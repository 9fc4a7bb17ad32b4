/*
 * Declares a public class with no fields, methods or attributes, so it defines no validation rules
 * for MessaggioEventoGestionaleFW.
 */
namespace SolraDex.Alyante.FW_TabelleModulo
{
    using SolraDex.Alyante.CO_TabelleModulo;
    using SolraDex.AlyCE.Shared.Contracts;
    using System.ComponentModel.DataAnnotations;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Services;
    using SolraDex.AlyCE.DomainModel.ValidationRules;
    using SolraDex.AlyCE.Shared;

    public class MessaggioEventoGestionaleFW_Validations
    {
    }
}
