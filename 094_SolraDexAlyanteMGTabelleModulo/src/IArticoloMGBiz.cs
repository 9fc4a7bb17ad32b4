/*
 * Extends the typed ArticoloMG business contract with Read overloads that take a flag for
 * returning a non-valid entity, and ReadAndPublish overloads.
 */
using SolraDex.AlyCE.Biz;
using System;

namespace SolraDex.Alyante.MG_TabelleModulo {

	public interface IArticoloMGBiz : ITypedBiz<ArticoloMG, ArticoloMG.ArticoloMGKey, ArticoloMGSet> {
		/// <summary>
		/// Each pair differs only by an optional deserialization name.
		/// </summary>
		ArticoloMG Read(ArticoloMG.ArticoloMGKey key, string deserializationName, Boolean returnIfNotValid);
		ArticoloMG Read(ArticoloMG.ArticoloMGKey key, Boolean returnIfNotValid);
		ArticoloMG ReadAndPublish(ArticoloMG.ArticoloMGKey key, string deserializationName);
		ArticoloMG ReadAndPublish(ArticoloMG.ArticoloMGKey key);
	}
}
