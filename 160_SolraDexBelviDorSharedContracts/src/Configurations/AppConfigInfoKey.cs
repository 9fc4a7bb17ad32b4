/*
 * Holds string constants naming the current-company, warehouse-parameter and PDC-account
 * app-config info entries, so every caller shares one spelling of each key.
 */
namespace SolraDex.AlyCE.Shared.Contracts.Configurations
{
    public static class AppConfigInfoKey
    {
        public const string AziendaCorrenteAppConfigInfoKey = "AziendaCorrenteAppConfigInfo";
        public const string ParametriMagazzinoAppConfigInfoKey = "ParametriMagazzinoAppConfigInfo";
        public const string ContoPDCAppConfigInfoKey = "ContoPDCAppConfigInfo";
    }
}
