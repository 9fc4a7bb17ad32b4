namespace SolraDex.Alyante.CO_TabelleModulo.Configurations
{
    using SolraDex.AlyCE.Shared.Contracts.Configurations;

    /// <summary>
    /// The session configuration "AziendaCorrenteAppConfigInfo" that holds the current company
    /// (implemented in SolraDex.Alyante.Biz.CO_TabelleModulo, loaded by the session provider);
    /// UseBiz reads the company through the biz instead of the direct query.
    /// </summary>
    public interface IAziendaCorrenteAppConfigInfo : IAziendaCorrenteAppConfigInfoContract
    {
        bool UseBiz { get; set; }
    }
}
