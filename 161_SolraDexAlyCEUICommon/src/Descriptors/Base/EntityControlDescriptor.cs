namespace SolraDex.AlyCE.UI.Common.Descriptors.Base {
	using System;
	using Binders.Configs;
	using Bindings;

	/// <summary>
	/// Classe base per i descrittori di controlli di visualizzazione.
	/// </summary>
	public abstract class EntityControlDescriptor<T> : ValueControlDescriptor where T : EntityValuePropertyBindingConfig {
		/// <summary>
		/// Crea una nuova CommandControl identificata dalla proprietà specificata.
		/// </summary>
		/// <param name="name">Nome identificativo del controllo.<para>Solitamente corrisponde al nome completo della proprietà sul modello dati nella forma: "[NomeEntità].[NomeProprietà]".</para></param>
		public EntityControlDescriptor(string name) : base(name) { }

		/// <summary>
		/// 
		/// </summary>
		/// <param name="binding">The binding.</param>
		/// <returns></returns>
		public override BaseBindingConfig CreateBindingConfig(BasePropertyBindingConfigDescriptor binding) {
			// Same wrapping as the lookup descriptor: the base result is rebuilt as T only when it
			// is an entity value config.
			var config = base.CreateBindingConfig(binding);
			if (config == null) {
				return null;
			}

			// Restituisco il tipo specializzato di configurazione di binding.
			var baseBindingConfig = config as EntityValuePropertyBindingConfig;
			if (baseBindingConfig == null) {
				return config;
			}
			// T needs a public constructor taking one EntityValuePropertyBindingConfig, or
			// Activator throws at runtime.
			return Activator.CreateInstance(typeof(T), baseBindingConfig) as T;
		}
	}
}
