using System;
using System.Linq;
using System.Windows;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
	/// <summary>
	/// Classe per l'implementazioni dei posizionamenti dei controlli
	/// mediate <see cref="GridLayoutInfo"/> 
	/// </summary>
	public class GridLayoutManager : BaseLayoutManager
	{
		/// <summary>
		/// Posizionamento dei controlli contenuti in <paramref name="container"/>
		/// </summary>
		/// <param name="container"></param>
		/// <exception cref="ArgumentNullException"><paramref name="container"/> == null</exception>
		protected override void InternalDoLayout(IContainerControl container)
		{
			if (container == null) { throw new ArgumentNullException("container"); }


			// eseguiamo il posizionamento de controlli
			var controls = TakeControls<GridLayoutInfo>(container).ToList();


			int numRows = 0; // total number of rows
			int numCols = 0; // and columns required

			// Work out the actual number of rows and columns
			foreach (var control in controls)
			{
				var li = (GridLayoutInfo)control.LayoutInfo;

				// The grid size is taken from the furthest extent of any child; for example, Row 2
				// with RowSpan 2 needs 4 rows.
				numRows = Math.Max(li.Row + li.RowSpan, numRows);
				numCols = Math.Max(li.Col + li.ColSpan, numCols);
			}

			if (Logger.IsDebugEnabled())
			{
				Logger.Debug("GridLayoutManager => NumRows='{0}', NumCols='{1}'", numRows, numCols);
			}

			var rect = container.LayoutInfo.Size;

			// With no children, numCols and numRows stay 0 and these double divisions produce
			// infinity or NaN instead of throwing; the loop below then does nothing.
			var fh = rect.Width / numCols;
			var fv = rect.Height / numRows;

			// eseguiamo il posizionamento
			foreach (var c in controls)
			{
				var linfo = (GridLayoutInfo)c.LayoutInfo;

				var margin = linfo.Margin;

				// Every cell gets an equal share: 800 wide with 4 columns makes each column 200,
				// and Col 1 starts at x = 200.
				var l = linfo.Col * fh;
				var t = linfo.Row * fv;

				// posizionamento con il margin come offset
				linfo.Pos = new System.Windows.Point(l + margin.Left, t + margin.Top);


				// la larghezza viene calcolata come larghezza delle colonne occupate rimodulata dal margin
				var w = (fh * linfo.ColSpan) - (margin.Left + margin.Right);

				// idem per l'altezza
				var h = (fv * linfo.RowSpan) - (margin.Bottom + margin.Top);

				// A negative width or height, from margins wider than the span, gives an empty
				// size.
				linfo.Size = (w >= 0 && h >= 0) ? new Size(w, h) : default(Size);
			}
		}
	}
}
