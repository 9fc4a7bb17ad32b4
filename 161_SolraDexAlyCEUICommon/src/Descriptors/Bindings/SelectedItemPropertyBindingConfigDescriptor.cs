namespace SolraDex.AlyCE.UI.Common.Descriptors.Bindings {
	/// <summary>
	/// 
	/// </summary>
	public partial class SelectedItemPropertyBindingConfigDescriptor : BasePropertyBindingConfigDescriptor {
		/// <summary>
		/// Crea una nuova definizione di binding per la proprietà indicata utilizzando l'eventuale valore di default definito.
		/// </summary>
		/// <param name="bindingProperty"></param>
		/// <param name="noBindingValue"></param>
		public SelectedItemPropertyBindingConfigDescriptor(string bindingProperty, string noBindingValue)
			: this(bindingProperty, noBindingValue, System.Windows.Data.BindingMode.TwoWay) {

		}

		/// <summary>
		/// Crea una nuova definizione di binding per la proprietà indicata utilizzando l'eventuale valore di default definito.
		/// </summary>
		/// <param name="bindingProperty"></param>
		/// <param name="noBindingValue"></param>
		/// <param name="bindingMode">Modalità di aggiornamento del dato.</param>
		public SelectedItemPropertyBindingConfigDescriptor(
			string bindingProperty, string noBindingValue, System.Windows.Data.BindingMode bindingMode)
			: base(bindingProperty, noBindingValue, bindingMode) { }
	}
}
