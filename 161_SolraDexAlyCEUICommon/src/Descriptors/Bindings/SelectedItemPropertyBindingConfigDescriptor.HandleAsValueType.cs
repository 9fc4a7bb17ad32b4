namespace SolraDex.AlyCE.UI.Common.Descriptors.Bindings
{
	/// <summary>
	/// A BindingConfigDescriptorElement designed to be used with ListControl descriptors
    /// to replicate the behavior of the DataSource, DataMember, DisplayMember and ValueMember properties.
	/// </summary>
    public partial class SelectedItemPropertyBindingConfigDescriptor: BasePropertyBindingConfigDescriptor
    {
        /// <summary>
        /// If true, and the datasource property is a collection, then the first item will be automatically selected.
        /// </summary>
        public bool HandleAsValueType { get; set; }

        /// <summary>
        /// Ctor, as per contract.
        /// </summary>
        /// <param name="bindingProperty">The datasource property to bind.</param>
        public SelectedItemPropertyBindingConfigDescriptor(string bindingProperty) : this(bindingProperty, true)
        {
        }

        /// <summary>
        /// Ctor, as per contract.
        /// </summary>
        /// <param name="bindingProperty">The datasource property to bind.</param>
        /// <param name="handleAsValueType">If true, and the datasource property is a collection, then the first item will be automatically selected.</param>
        public SelectedItemPropertyBindingConfigDescriptor(string bindingProperty, bool handleAsValueType) : base(bindingProperty, string.Empty, System.Windows.Data.BindingMode.TwoWay)
        {
            // The single-argument constructor forwards true here, so HandleAsValueType defaults to
            // true. The base call always sets TwoWay mode and passes an empty string as its second
            // argument. The public setter can still change the flag after construction.
            HandleAsValueType = handleAsValueType;
        }
    }
}
