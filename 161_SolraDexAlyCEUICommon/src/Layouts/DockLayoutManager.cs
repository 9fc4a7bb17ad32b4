using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
	/// <summary>
	/// Classe per l'implementazioni dei posizionamenti dei controlli
	/// mediate <see cref="DockLayoutInfo"/>
	/// </summary>
	public class DockLayoutManager : BaseLayoutManager
	{
		/// <summary>
		/// Posiziona i controlli esterni al controllo principale
		/// </summary>
		/// <param name="container">Container contenente i figli da disporre</param>
		/// <exception cref="ArgumentNullException"><paramref name="container"/> == null</exception>
		protected override void InternalDoLayout(IContainerControl container)
		{
			if (container == null) { throw new ArgumentNullException("container"); }


			// eseguiamo il posizionamento de controlli
			var allControls = TakeControls<DockLayoutInfo>(container).ToList();

			var ctrlRect = container.LayoutInfo.Size;

			// Each edge band takes the largest Dim among the controls docked to that edge, or 0 if
			// there are none.
			var left = TakeDim(allControls, DockStyle.Left);
			var top = TakeDim(allControls, DockStyle.Top);
			var right = TakeDim(allControls, DockStyle.Right);
			var bottom = TakeDim(allControls, DockStyle.Bottom);


			// controllo principale
			var fillRight = ctrlRect.Width - left;
			// The fill area is whatever the four bands leave; for example, 800x600 with left 100,
			// right 50, top 40 and bottom 30 leaves a 650x530 fill.
			var fillBottom = ctrlRect.Height - top;
			fillRight -= right;
			fillBottom -= bottom;

			// trace delle misure dei controlli principali
			if (Logger.IsDebugEnabled())
			{
				Logger.Debug("DockLayoutManager => FillLeft='{0}', FillTop='{1}', FillWidth='{2}', FillHeight='{3}'", left, top, fillRight, fillBottom);
			}


			#region Left

			// imposto il la posizione e dimensione di tutti i dock control a left
			foreach (var leftCtrl in Take(allControls, DockStyle.Left))
			{
				var linfo = (DockLayoutInfo)leftCtrl.LayoutInfo;
				var margin = linfo.Margin;


				// posizionameno con il margin come offset
				linfo.Pos = new System.Windows.Point(margin.Left, margin.Top);


				// la larghezza viene calcolata come largezza del container meno la larghezza del dock rimodulata dal margin
				var w = left - (margin.Left + margin.Right);

				// idem per l'altezza
				var h = ctrlRect.Height - (margin.Bottom + margin.Top);

				SetWH(linfo, w, h);
			}

			#endregion

			#region Top

			foreach (var topCtrl in Take(allControls, DockStyle.Top))
			{
				var linfo = (DockLayoutInfo)topCtrl.LayoutInfo;
				var margin = linfo.Margin;
				// calcolo posizionamento

				linfo.Pos = new Point(left + margin.Left, margin.Top);

				// la larghezza viene calcolata come largezza del container meno la larghezza del dock rimodulata dal margin
				var w = ctrlRect.Width - left - (margin.Left + margin.Right);

				// idem per l'altezza
				var h = top - (margin.Bottom + margin.Top);

				SetWH(linfo, w, h);
			}

			#endregion

			#region Bottom

			foreach (var bottomCtrl in Take(allControls, DockStyle.Bottom))
			{
				var linfo = (DockLayoutInfo)bottomCtrl.LayoutInfo;
				var margin = linfo.Margin;
				// calcolo posizionamento

				linfo.Pos = new Point(left + margin.Left, top + fillBottom + margin.Top);


				var w = ctrlRect.Width - left - (margin.Left + margin.Right);
				var h = ctrlRect.Height - top - fillBottom - (margin.Bottom + margin.Top);

				SetWH(linfo,w , h);
			}

			#endregion

			#region Right

			foreach (var rightCtrl in Take(allControls, DockStyle.Right))
			{
				var linfo = (DockLayoutInfo)rightCtrl.LayoutInfo;
				var margin = linfo.Margin;
				// calcolo posizionamento

				linfo.Pos = new Point(left + fillRight + margin.Left, top + margin.Top);
				

				var w = ctrlRect.Width - left - fillRight - (margin.Left + margin.Right);
				var h = fillBottom - (margin.Bottom + margin.Top);

				SetWH(linfo, w, h);
			}

			#endregion

			#region Fill

			foreach (var fillCtrl in Take(allControls, DockStyle.Fill))
			{
				var linfo = (DockLayoutInfo)fillCtrl.LayoutInfo;
				var margin = linfo.Margin;
				// calcolo posizionamento

				linfo.Pos = new Point(left + margin.Left, top + margin.Top);
				

				// Several Fill controls all receive the same rectangle and overlap.
				var w = fillRight - (margin.Left + margin.Right);
				var h = fillBottom - (margin.Bottom + margin.Top);

				SetWH(linfo, w, h);
			}

			#endregion
		}

		private static void SetWH(ILayoutInfoSet li, double w, double h)
		{
			// le misure non possono essere inferiori a quelle minime
			if (w >= 0 && h >= 0)
			{
				li.Size = new Size(w, h);
			}
			else
			{
				li.Size = default(Size);
			}
		}

		/// <summary>
		/// Prende un array di controlli <param name="controls"/> filtrandoli rispetto al <paramref name="dockStyle"/>
		/// </summary>
		private static IEnumerable<BaseControl> Take(IList<BaseControl> controls, DockStyle dockStyle)
		{
			// This cast is safe only because TakeControls has already kept just the DockLayoutInfo
			// children.
			return controls.Where(c => ((DockLayoutInfo)c.LayoutInfo).DockStyle == dockStyle);
		}

		/// <summary>
		/// <see cref="Take"/>
		/// </summary>
		private double TakeDim(IList<BaseControl> controls, DockStyle dockStyle)
		{
			// DefaultIfEmpty yields a single null for an empty edge, which the selector maps to 0,
			// so Max never runs on an empty sequence.
			return Take(controls, dockStyle)
				.DefaultIfEmpty().Max(control => 
					control != null ? ((DockLayoutInfo)control.LayoutInfo).Dim : 0);
		}
	}
}
