namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// Service which gives a user ability to read Config GE.
	/// </summary>
	public interface IGEConfigurationService : SolraDex.AlyCE.Biz.IServiceActivation
	{
        /// <summary>
        /// Returns the GE configuration that IPolyedroService takes through With.
        /// </summary>
        GEConfiguration ReadConfiguration();
	}
}
