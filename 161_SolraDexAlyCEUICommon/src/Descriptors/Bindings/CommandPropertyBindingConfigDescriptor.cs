namespace SolraDex.AlyCE.UI.Common.Descriptors.Bindings {

	/// <summary>
	/// Classe per le definizioni di binding atte a gestire la definizione delle proprietà "nazionali" del controllo.
	/// </summary>
	public class CommandPropertyBindingConfigDescriptor : BasePropertyBindingConfigDescriptor {
		/// <summary>
		/// 
		/// </summary>
		public string CanExecute { get; set; }

		/// <summary>
		/// 
		/// </summary>
		/// <param name="executeAction">Action to be called.</param>
		/// <param name="canExecuteAction">Action to be request when to enable the execution.</param>
		public CommandPropertyBindingConfigDescriptor(string executeAction, string canExecuteAction)
			: base(executeAction, string.Empty, System.Windows.Data.BindingMode.TwoWay) {
			// The execute action travels in BindingProperty; the can-execute action is kept apart
			// here and may be null or empty.
			CanExecute = canExecuteAction;
		}
	}
}
