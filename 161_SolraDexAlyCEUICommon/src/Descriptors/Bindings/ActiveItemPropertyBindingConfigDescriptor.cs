using System;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Bindings {
	///<summary>
	/// Classe per le definizioni di binding di proprietà relativa alla gestione dell'item attivo fra i contenitori di visualizzazione che possiedono la propria Dependency Property ActiveItem.
	///</summary>
	public class ActiveItemPropertyBindingConfigDescriptor : BasePropertyBindingConfigDescriptor {
		/// <summary>
		/// Crea una nuova definizione di binding per la proprietà indicata utilizzando l'eventuale valore di default definito.
		/// </summary>
		/// <param name="bindingProperty">Nome o <see cref="System.Type.FullName">nome completo</see> della proprietà alla quale applicare la presente definizione di binding.</param>
		/// <param name="noBindingValue">Definisce il valore (<see cref="Int32"/>)di default da utilizzare qualora non sia stata definita alcuna proprietà di binding effettiva.</param>
		public ActiveItemPropertyBindingConfigDescriptor(string bindingProperty, string noBindingValue)
			: base(bindingProperty, noBindingValue, System.Windows.Data.BindingMode.TwoWay) { }
	}
}
