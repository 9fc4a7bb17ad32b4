namespace SolraDex.AlyCE.UI.Common.Descriptors.Bindings {

	/// <summary>
	/// 
	/// </summary>
	public class SelectedItemContainerPropertyBindingConfigDescriptor : BasePropertyBindingConfigDescriptor {

		/// <summary>
		/// 
		/// </summary>
		/// <param name="bindingProperty">The binding property.</param>
		public SelectedItemContainerPropertyBindingConfigDescriptor(string bindingProperty)
			: base(bindingProperty, string.Empty, System.Windows.Data.BindingMode.TwoWay) {
		}
	}
}
