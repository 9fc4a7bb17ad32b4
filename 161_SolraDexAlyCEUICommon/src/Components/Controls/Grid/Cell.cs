using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid {
	/// <summary>
	/// cella della griglia
	/// </summary>
	public class Cell : ICell {

		/// <summary>
		/// costruttore
		/// </summary>		
		public Cell(IRow row, ICol col) {
			// Row and column are fixed once built; a cell is only an address pairing the two.
			Row = row;
			Column = col;
		}

		/// <summary>
		/// la riga della cella
		/// </summary>
		public IRow Row { get; private set; }

		/// <summary>
		/// la colonna della cella
		/// </summary>
		public ICol Column { get; private set; }

	}



}
