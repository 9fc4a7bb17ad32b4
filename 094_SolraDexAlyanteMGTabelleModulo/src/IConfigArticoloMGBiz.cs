/*
 * Adds to the typed ConfigArticoloMG business contract one query that returns configuration
 * contracts selected by two integers, gestioneCodiceArticolo and allineamentoParMag.
 */
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.Alyante.MG_TabelleModulo.Contracts.Biz;
using System.Collections.Generic;

namespace SolraDex.Alyante.MG_TabelleModulo {

	public interface IConfigArticoloMGBiz : ITypedBiz<ConfigArticoloMG, ConfigArticoloMG.ConfigArticoloMGKey, ConfigArticoloMGSet> {
		IEnumerable<IConfigArticoloContract> GetConfigurazioniArticolo(int gestioneCodiceArticolo, int allineamentoParMag);
	}
}
