namespace SolraDex.AlyCE.UI.Common.Descriptors.Bindings {
	/// <summary>
	/// Classe per le definizioni di binding atte a gestire la definizione delle proprietà "nazionali" del controllo.
	/// </summary>
	public class ReadOnlyPropertyBindingConfigDescriptor : BasePropertyBindingConfigDescriptor {
		/// <summary>
		/// Crea una nuova definizione di binding per la proprietà indicata utilizzando l'eventuale valore di default definito.
		/// </summary>
		/// <param name="bindingProperty">Nome o <see cref="System.Type.FullName">nome completo</see> della proprietà alla quale applicare la presente definizione di binding.</param>
		/// <param name="noBindingValue">Definisce un eventuale valore fisso di default da utilizzare qualora non sia stata definita alcuna proprietà di binding effettiva.<para>Può esssere NULL nel caso in cui non venga definito alcun valore di default.</para></param>
		public ReadOnlyPropertyBindingConfigDescriptor(string bindingProperty, string noBindingValue)
			: base(bindingProperty, noBindingValue, System.Windows.Data.BindingMode.OneWay) { }
	}
}
