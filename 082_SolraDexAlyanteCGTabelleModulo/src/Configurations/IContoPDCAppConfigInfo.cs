namespace SolraDex.Alyante.CG_TabelleModulo.Configurations
{
    using SolraDex.AlyCE.Shared.Contracts.Configurations;

    /// <summary>
    /// The session configuration that holds the chart-of-accounts group of the current company.
    /// </summary>
    public interface IContoPDCAppConfigInfo : IContoPDCAppConfigInfoContract
    {
    }
}
