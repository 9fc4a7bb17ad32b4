namespace SolraDex.AlyCE.UI.Common.Descriptors.Bindings {
	/// <summary>
	/// Classe base per le definizioni di binding di proprietà all'interno del model del AlyCE.
	/// </summary>
	public abstract class BaseEntityPropertyBindingConfigDescriptor : BasePropertyBindingConfigDescriptor {
		/// <summary>
		/// 
		/// </summary>
		public string EntityRootName { get; set; }
		/// <summary>
		/// 
		/// </summary>
		public string PropertyName { get; set; }
		/// <summary>
		/// 
		/// </summary>
		public string ExternalBizHandlerName { get; set; }

		/// <summary>
		/// Crea una nuova definizione di binding per la proprietà indicata utilizzando la modalità di aggiornamento definita.
		/// </summary>
		/// <param name="bindingProperty">Nome o <see cref="System.Type.FullName">nome completo</see> della proprietà alla quale applicare la presente definizione di binding.</param>
		/// <param name="bindingMode">Modalità di aggiornamento del dato.</param>
		protected BaseEntityPropertyBindingConfigDescriptor(string bindingProperty, System.Windows.Data.BindingMode bindingMode)
			: base(bindingProperty, string.Empty, bindingMode) {
		}
	}
}
