namespace SolraDex.AlyCE.UI.Common.Descriptors.Bindings {

	/// <summary>
	/// 
	/// </summary>
	public class RangeValuesPropertyBindingConfigDescriptor : BasePropertyBindingConfigDescriptor {
		/// <summary>
		/// 
		/// </summary>
		/// <param name="bindingProperty">The binding property.</param>
		public RangeValuesPropertyBindingConfigDescriptor(string bindingProperty) : base(bindingProperty, string.Empty, System.Windows.Data.BindingMode.OneWay) { }
	}
}
