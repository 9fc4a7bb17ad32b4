using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Descriptors.Bindings;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Base {

	/// <summary>
	/// Classe base per i descrittori di controlli di visualizzazione.
	/// </summary>
	public abstract class ListControlDescriptor : ControlDescriptor {

		/// <summary>
		/// Crea una nuova ValueControl identificata dalla proprietà specificata.
		/// </summary>
		/// <param name="name">Nome identificativo del controllo.<para>Solitamente corrisponde al nome completo della proprietà sul modello dati nella forma: "[NomeEntità].[NomeProprietà]".</para></param>
		public ListControlDescriptor(string name)
			: base(name) {
		}

		/// <summary>
		/// 
		/// </summary>
		/// <param name="binding">The binding.</param>
		/// <returns></returns>
		public override BaseBindingConfig CreateBindingConfig(BasePropertyBindingConfigDescriptor binding) {
			// HandleAsValueType is read from the descriptor subclass and passed along to the
			// config.
			if (binding is SelectedItemPropertyBindingConfigDescriptor) {
				return new SelectedItemPropertyBindingConfig(
					binding.BindingProperty,
					binding.BindingMode,
					((SelectedItemPropertyBindingConfigDescriptor)binding).HandleAsValueType);
			}

			// Range values are always built one-way from the property name only; any mode on the
			// descriptor is not used.
			if (binding is RangeValuesPropertyBindingConfigDescriptor) {
				return new RangeValuesPropertyBindingConfig(binding.BindingProperty);
			}

			// Unmatched bindings go to ControlDescriptor, which handles the shared kinds.
			return base.CreateBindingConfig(binding);
		}
	}
}
