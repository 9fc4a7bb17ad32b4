namespace SolraDex.AlyCE.UI.Common.Descriptors.Bindings {

	/// <summary>
	/// 
	/// </summary>
	public class EntityValuePropertyBindingConfigDescriptor : BaseEntityPropertyBindingConfigDescriptor {
		/// <summary>
		/// 
		/// </summary>
		/// <param name="bindingProperty">The binding property.</param>
		public EntityValuePropertyBindingConfigDescriptor(string bindingProperty)
			: this(bindingProperty, System.Windows.Data.BindingMode.TwoWay) {
		}

		/// <summary>
		/// 
		/// </summary>
		/// <param name="bindingProperty">The binding property.</param>
		/// <param name="bindingMode">The binding mode.</param>
		public EntityValuePropertyBindingConfigDescriptor(string bindingProperty, System.Windows.Data.BindingMode bindingMode)
			: base(bindingProperty, bindingMode) {
		}
	}
}
