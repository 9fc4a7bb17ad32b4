namespace SolraDex.AlyCE.UI.Common.Descriptors.Bindings {

	/// <summary>
	/// 
	/// </summary>
	public class RowEntityFocusedPropertyBindingConfigDescriptor : BasePropertyBindingConfigDescriptor {
		/// <summary>
		/// 
		/// </summary>
		/// <param name="bindingProperty">The binding property.</param>
		public RowEntityFocusedPropertyBindingConfigDescriptor(string bindingProperty)
			: base(bindingProperty, string.Empty, System.Windows.Data.BindingMode.TwoWay) {
		}

		/// <summary>
		/// 
		/// </summary>
		/// <param name="bindingProperty">The binding property.</param>
		/// <param name="bindingMode">The binding mode.</param>
		public RowEntityFocusedPropertyBindingConfigDescriptor(
			string bindingProperty, System.Windows.Data.BindingMode bindingMode)
			: base(bindingProperty, string.Empty, bindingMode) {
		}
	}
}
