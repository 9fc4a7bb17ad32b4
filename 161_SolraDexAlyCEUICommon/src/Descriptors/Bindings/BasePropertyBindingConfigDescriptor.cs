namespace SolraDex.AlyCE.UI.Common.Descriptors.Bindings {
	/// <summary>
	/// Classe alla base della strutturazione dei descrittori di controlli.
	/// </summary>
	public class BasePropertyBindingConfigDescriptor {
		/// <summary>
		/// Nome o <see cref="System.Type.FullName">nome completo</see> della proprietà alla quale applicare la presente definizione di binding.
		/// </summary>
		public string BindingProperty { get; internal set; }
		/// <summary>
		/// Definisce un eventuale valore fisso di default da utilizzare qualora non sia stata definita alcuna proprietà di binding effettiva.
		/// </summary>
		public string NoBindingValue { get; internal set; }
		/// <summary>
		/// Modalità di aggiornamento del dato.
		/// </summary>
		public System.Windows.Data.BindingMode BindingMode { get; internal set; }

		/// <summary>
		/// Crea una nuova definizione di binding per la proprietà indicata utilizzando l'eventuale valore di default definito.
		/// </summary>
		/// <param name="bindingProperty">Nome o <see cref="System.Type.FullName">nome completo</see> della proprietà alla quale applicare la presente definizione di binding.</param>
		/// <param name="noBindingValue">Definisce un eventuale valore fisso di default da utilizzare qualora non sia stata definita alcuna proprietà di binding effettiva.<para>Può esssere NULL nel caso in cui non venga definito alcun valore di default.</para></param>
		/// <param name="bindingMode">Modalità di aggiornamento del dato.</param>
		public BasePropertyBindingConfigDescriptor(
			string bindingProperty, string noBindingValue, System.Windows.Data.BindingMode bindingMode) {
			// Values are stored as given with no checks: bindingProperty and noBindingValue may be
			// null or empty, and subclasses pass an empty string when they have no default.
			BindingProperty = bindingProperty;
			// Kept as text; each control descriptor parses it for its own type, for example an
			// active-item index is parsed as Int32.
			NoBindingValue = noBindingValue;
			BindingMode = bindingMode;
		}
	}
}
