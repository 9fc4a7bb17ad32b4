namespace SolraDex.AlyCE.UI.Common.Descriptors.Bindings {

	/// <summary>
	/// 
	/// </summary>
	public class VisiblePropertyBindingConfigDescriptor : BasePropertyBindingConfigDescriptor {
		/// <summary>
		/// 
		/// </summary>
		/// <param name="bindingProperty">The binding property.</param>
		public VisiblePropertyBindingConfigDescriptor(string bindingProperty)
			: this(bindingProperty, string.Empty) { }

		/// <summary>
		/// 
		/// </summary>
		/// <param name="bindingProperty">The binding property.</param>
		/// <param name="noBindingValue">The no binding value.</param>
		public VisiblePropertyBindingConfigDescriptor(
			string bindingProperty, string noBindingValue)
			: base(bindingProperty, noBindingValue, System.Windows.Data.BindingMode.OneWay) { }
	}
}
