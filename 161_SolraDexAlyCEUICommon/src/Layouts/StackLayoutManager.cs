using System;
using System.Linq;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
	/// <summary>
	/// Classe per l'implementazioni dei posizionamenti dei controlli
	/// mediate <see cref="Orientation"/> 
	/// </summary>
	public class StackLayoutManager : BaseLayoutManager
	{
		/// <summary>
		/// Tipo di layout
		/// </summary>
		private readonly Orientation _orientation;

		/// <summary>
		/// Se posiziona i figli in modo invertito
		/// </summary>
		private readonly bool _invert;

		/// <summary>
		/// Crea una nuova istanza di <see cref="StackLayoutManager"/> con i parametri di default
		/// </summary>
		public StackLayoutManager()
			: this(Orientation.Vertical, false)
		{
			
		}

		/// <summary>
		/// Crea una nuova istanza di <see cref="StackLayoutManager"/> impostando <paramref name="orientation"/>
		/// </summary>
		/// <summary>
		/// With stretch the children's dimensions are scaled so that together they fill the
		/// container along the stack.
		/// </summary>
		public StackLayoutManager(Orientation orientation, bool invert = false, bool stretch = false)
			: this(orientation, invert)
		{
			_stretch = stretch;
		}

		private readonly bool _stretch;

		private double StretchFactor(System.Collections.Generic.IEnumerable<BaseControl> controls, double length)
		{
			if (!_stretch)
				return 1;
			var total = controls.Sum(c => ((StackLayoutInfo)c.LayoutInfo).Dim);
			return total > 0 ? length / total : 1;
		}

		public StackLayoutManager(Orientation orientation, bool invert)
		{
			// The parameterless constructor uses vertical and not inverted.
			_orientation = orientation;
			_invert = invert;
		}

		/// <summary>
		/// Posizionamento dei controlli contenuti in <paramref name="container"/>
		/// </summary>
		protected override void InternalDoLayout(IContainerControl container)
		{
			if (container == null) { throw new ArgumentNullException("container"); }

			if (_orientation == Orientation.Horizontal)
			{
				HLayout(container, _invert);
			}
			else
			{
				VLayout(container, _invert);
			}
		}

		/// <summary>
		/// Posizionamento dei controlli contenuti in <paramref name="container"/> in modo verticale
		/// </summary>
		private void VLayout(IContainerControl container, bool invert)
		{
			if (container == null) { throw new ArgumentNullException("container"); }

			// eseguiamo il posizionamento de controlli
			var controls = TakeControls<StackLayoutInfo>(container).ToList();

			var ctrlRect = container.LayoutInfo.Size;
			var scale = StretchFactor(controls, ctrlRect.Height);

			// nel caso di invert facciamo partire il posizionamento dalla fine del container
			var top = invert ? ctrlRect.Height : 0;

			// effettuiamo il posizionamento
			foreach (var c in controls)
			{
				var linfo = (StackLayoutInfo)c.LayoutInfo;

				var margin = linfo.Margin;

				// calcolo la larghezza del controllo
				var w = ctrlRect.Width - (margin.Left + margin.Right);


				// calcoliamo la posizione e la misura verticale
				var h = linfo.Dim * scale;
				// Dim is the full slot including margins; the control gets Dim minus its top and
				// bottom margins.
				linfo.Size = new System.Windows.Size(w, h - (margin.Top + margin.Bottom));

				// calcoliamo il posizionamento a seconda se dobbiamo posizionare dalla fine o dall'inizio
				if (invert)
				{
					linfo.Pos = new System.Windows.Point(margin.Left, top - h + margin.Top);

					// For example, with height 600, Dim 100 and top margin 10, the first child
					// goes at y = 510, and the next one ends at 500.
					top = top - h;
				}
				else
				{

					linfo.Pos = new System.Windows.Point(margin.Left, top + margin.Top);

					// Not inverted, the cursor moves by Dim alone, so the top margin only shifts
					// the control inside its slot.
					top += h;
				}
			}
		}

		/// <summary>
		/// Posizionamento dei controlli contenuti in <paramref name="container"/> in modo orizzontale
		/// </summary>
		private void HLayout(IContainerControl container, bool invert)
		{
			if (container == null) { throw new ArgumentNullException("container"); }

			// eseguiamo il posizionamento de controlli
			var controls = TakeControls<StackLayoutInfo>(container).ToList();

			var ctrlRect = container.LayoutInfo.Size;
			var scale = StretchFactor(controls, ctrlRect.Width);

			// nel caso di invert facciamo partire il posizionamento dalla fine del container
			var left = invert ? ctrlRect.Width : 0;

			// effettuiamo il posizionamento
			foreach (var c in controls)
			{
				var linfo = (StackLayoutInfo)c.LayoutInfo;

				var margin = linfo.Margin;

				// calcoliamo la posizione e la misura orizzontale
				var w = linfo.Dim * scale;
				linfo.Size = new System.Windows.Size(w - (margin.Left + margin.Right), ctrlRect.Height - (margin.Top + margin.Bottom));

				// calcoliamo il posizionamento a seconda se dobbiamo posizionare dalla fine o dall'inizio
				if (invert)
				{
					linfo.Pos = new System.Windows.Point(left - w + margin.Left, margin.Top);

					// For example, with width 800, Dim 150 and left margin 5, the first child goes
					// at x = 655, and the next one ends at 650.
					left = left - w;
				}
				else
				{
					linfo.Pos = new System.Windows.Point(left + margin.Left, margin.Top);

					left += w;
				}
			}
		}
	}
}
