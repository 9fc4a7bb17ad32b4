namespace SolraDex.AlyCE.UI.Common.Descriptors.Base {
	using Binders.Configs;
	using Bindings;

	/// <summary>
	/// Classe base per i descrittori di controlli di visualizzazione.
	/// </summary>
	public abstract class ValueControlDescriptor : ControlDescriptor {
		/// <summary>
		/// Flag per l'individuazione del valore modificato.
		/// </summary>
		public bool? IsOperation { get; set; }

		/// <summary>
		/// Crea una nuova ValueControl identificata dalla proprietà specificata.
		/// </summary>
		/// <param name="name">Nome identificativo del controllo.<para>Solitamente corrisponde al nome completo della proprietà sul modello dati nella forma: "[NomeEntità].[NomeProprietà]".</para></param>
		protected ValueControlDescriptor(string name)
			: base(name) { }

		/// <summary>
		/// 
		/// </summary>
		/// <param name="binding">The binding.</param>
		/// <returns></returns>
		public override BaseBindingConfig CreateBindingConfig(BasePropertyBindingConfigDescriptor binding) {
			// Order matters: EntitySearch descriptors derive from the entity base too, so the more
			// specific checks must stay before broader ones.
			if (binding is ValuePropertyBindingConfigDescriptor) {
				// The property type and EntityPropertyPath come from this descriptor, so
				// validation follows the control's own entity property, not the binding.
				return new ValuePropertyBindingConfig(binding.BindingProperty, binding.BindingMode, GetPropertyType()) { ValidationPath = EntityPropertyPath };
			}

			// EntitySearch is tested before EntityValue; both derive from the entity base class,
			// and swapping them would be harmless only while neither inherits the other.
			if (binding is EntitySearchPropertyBindingConfigDescriptor) {
				var desc = (EntitySearchPropertyBindingConfigDescriptor)binding;
				return new EntitySearchPropertyBindingConfig(desc.BindingProperty, desc.BindingMode) {
					SearchComparer = desc.SearchComparer,
					Descending = desc.Descending,
					EntityRootName = desc.EntityRootName,
					PropertyName = desc.PropertyName,
					ExternalBizHandlerName = desc.ExternalBizHandlerName
				};
			}

			if (binding is EntityValuePropertyBindingConfigDescriptor) {
				var desc = (EntityValuePropertyBindingConfigDescriptor)binding;
				return new EntityValuePropertyBindingConfig(desc.BindingProperty, desc.BindingMode) {
					EntityRootName = desc.EntityRootName,
					PropertyName = desc.PropertyName,
					ExternalBizHandlerName = desc.ExternalBizHandlerName
				};
			}

			return base.CreateBindingConfig(binding);
		}
	}
}
