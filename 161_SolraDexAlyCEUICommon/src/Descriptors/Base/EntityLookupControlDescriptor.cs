namespace SolraDex.AlyCE.UI.Common.Descriptors.Base {
	using System;
	using Binders.Configs;
	using Bindings;

	/// <summary>
	/// Classe base per i descrittori di controlli di visualizzazione.
	/// </summary>
	public abstract class EntityLookupControlDescriptor<T> : TMSLookupDescriptor where T : EntityValuePropertyBindingConfig {
		/// <summary>
		/// Crea una nuova CommandControl identificata dalla proprietà specificata.
		/// </summary>
		/// <param name="name">Nome identificativo del controllo.<para>Solitamente corrisponde al nome completo della proprietà sul modello dati nella forma: "[NomeEntità].[NomeProprietà]".</para></param>
		public EntityLookupControlDescriptor(string name) : base(name) { }

		/// <summary>
		/// 
		/// </summary>
		/// <param name="binding">The binding.</param>
		/// <returns></returns>
		public override BaseBindingConfig CreateBindingConfig(BasePropertyBindingConfigDescriptor binding) {
			// Only configs from the base chain that are EntityValuePropertyBindingConfig get
			// wrapped into T; null and other kinds return unchanged.
			var config = base.CreateBindingConfig(binding);
			if (config == null) {
				return null;
			}

			// Restituisco il tipo specializzato di configurazione di binding.
			var baseBindingConfig = config as EntityValuePropertyBindingConfig;
			if (baseBindingConfig == null) {
				return config;
			}
			// T needs a public constructor taking one EntityValuePropertyBindingConfig, otherwise
			// Activator throws at runtime rather than at compile time.
			return Activator.CreateInstance(typeof(T), baseBindingConfig) as T;
		}
	}
}
