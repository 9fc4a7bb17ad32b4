/*
 * Keeps the CodCostPd05 code in step with the CostoRiferimento relation: that property's setter
 * calls PostSet_CostoRiferimento after storing a changed value, which copies its CodCost here.
 */
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Shared.Contracts;
using DipendentePDKey = SolraDex.Alyante.PD_TabelleModulo.DipendentePD.DipendentePDKey;

namespace SolraDex.Alyante.PD_TabelleModulo {
	/// <summary>
	/// The DipendentePD Entity.
	/// </summary>
	public partial class DipendentePD
	{
		private void PostSet_CostoRiferimento(CostiRiferimentoPD value) {
			if (value == null) {
				// Clearing the relation also clears the stored code, so no stale cost code is left
				// behind.
				SetPropertyValue("CodCostPd05", null);
			} else {
				SetPropertyValue("CodCostPd05", value.CodCost);
			}
		}
	}
}
