/*
 * Gathers in one place the codes of two policies and the filter type that marks clauses added by
 * policies.
 */
namespace SolraDex.AlyCE.Query.Policies
{
    public class PolicyCode
    {
        public static string AziendaCorrenteQueryDescriptorPolicy = Policies.AziendaCorrenteQueryDescriptorPolicy.PolicyCode;
        public static string DescrizioniLinguaQueryDescriptorPolicy = SolraDex.AlyCE.Query.Policies.DescrizioniLinguaQueryDescriptorPolicy.PolicyCode;
        public const FilterType PoliciesFilterType = FilterType.System;
    }
}
