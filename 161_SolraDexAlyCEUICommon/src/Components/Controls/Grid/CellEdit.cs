using System;

using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid {
	/// <summary>
	/// Starts as a valid, non-cancelled edit; handlers set Cancel to abort it or Valid to false to
	/// block its completion.
	/// </summary>
	[Serializable]
	public class CellEdit : ICellEdit {
		#region COSTRUTTORE/INIZIALIZZAZIONE
		public CellEdit(IRow row, ICol col, object value) {
			Row = row;
			Column = col; 
			Value = value;
			Cancel = false;
			Valid = true;
		}
		#endregion

		#region PROPRIETÀ
		/// <summary>
		/// Riga attualmente in editing
		/// </summary>
		public IRow Row {get; private set;}
		/// <summary>
		/// Colonna per cui sta avvenendo l'editing
		/// </summary>
		[Obsolete("usare Column")]
		public BaseColumn Col { get { return (BaseColumn)Column; } }
		public ICol Column { get; private set; }

		/// <summary>
		/// Si imposta a TRUE per annullare l'editing
		/// </summary>
		public bool Cancel {get; set;}
		/// <summary>
		/// Valore iniziale e di conferma al termine dell'editing
		/// </summary>
		public Object Value {get; set;}
		/// <summary>
		/// Si imposta a FALSE per impedire il termine del rettifica
		/// </summary>
		public bool Valid { get; set; }
		/// <summary>
		/// Contiene il messaggio di errore
		/// </summary>
		public string ErrorMessage { get; set; }
		#endregion

		#region METODI OVERRIDDEN
		/// <summary>
		/// Row, Column and Value are formatted with their own ToString, so null ones print as empty
		/// text.
		/// </summary>
		public override string ToString() {
			return string.Format("CellEdit - Row: {0}, Col:{1}, Value:{2}", Row, Column, Value);
		}
		#endregion
	}
}
