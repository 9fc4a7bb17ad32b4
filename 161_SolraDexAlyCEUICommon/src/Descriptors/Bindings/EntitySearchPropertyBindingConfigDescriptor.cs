using SolraDex.AlyCE.Common;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Bindings {

	/// <summary>
	/// 
	/// </summary>
	public class EntitySearchPropertyBindingConfigDescriptor : BaseEntityPropertyBindingConfigDescriptor {
		/// <summary>
		/// 
		/// </summary>
		public SearchComparer SearchComparer { get; set; }
		/// <summary>
		/// 
		/// </summary>
		public bool Descending { get; set; }

		/// <summary>
		/// 
		/// </summary>
		/// <param name="bindingProperty">The binding property.</param>
		public EntitySearchPropertyBindingConfigDescriptor(string bindingProperty)
			: this(bindingProperty, System.Windows.Data.BindingMode.TwoWay) {
		}

		/// <summary>
		/// 
		/// </summary>
		/// <param name="bindingProperty">The binding property.</param>
		/// <param name="bindingMode">The binding mode.</param>
		public EntitySearchPropertyBindingConfigDescriptor(string bindingProperty, System.Windows.Data.BindingMode bindingMode)
			: base(bindingProperty, bindingMode) {
		}
	}
}
