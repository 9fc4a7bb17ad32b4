namespace SolraDex.AlyCE.UI.Common.Descriptors.Bindings {

	/// <summary>
	/// 
	/// </summary>
	public class CaptionPropertyBindingConfigDescriptor : BasePropertyBindingConfigDescriptor {
		/// <summary>
		/// 
		/// </summary>
		/// <param name="bindingProperty">The binding property.</param>
		/// <param name="noBindingValue">The no binding value.</param>
		public CaptionPropertyBindingConfigDescriptor(string bindingProperty, string noBindingValue)
			: base(bindingProperty, noBindingValue, System.Windows.Data.BindingMode.OneWay) { }
	}
}
