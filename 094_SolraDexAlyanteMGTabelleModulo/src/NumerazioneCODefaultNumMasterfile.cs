using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	/// <summary>
	/// The CO numberings (TipoNumerazioneCO) that give the codes of new customers and suppliers.
	/// </summary>
	public enum NumerazioneCODefaultNumMasterfile
	{
		Cliente = TipoNumerazioneCO.CodiceCliente,
		Fornitore = TipoNumerazioneCO.CodiceFornitore,
	}
}
