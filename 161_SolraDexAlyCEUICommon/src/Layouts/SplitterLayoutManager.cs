/*
 * Lays out a splitter container as a splitter bar with one pane on each side. The bar's offset is
 * read from the splitter's SplitterLayoutInfo, and the container's size is used to write the
 * position and size of the bar and both panes. Every pane spans the container's full size across
 * the split. If the container is not a BRIRENEXSplitterContainer, has a null LayoutInfo, or its
 * splitter lacks a SplitterLayoutInfo, it throws before any layout is written.
 */
using System;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
	/// <summary>
	/// Classe per l'implementazioni dei posizionamenti dei controlli
	/// mediate <see cref="BRIRENEXSplitterContainer"/>
	/// </summary>
	public class SplitterLayoutManager : BaseLayoutManager
	{
		/// <summary>
		/// Thickness of the splitter bar, and also the gap between the end of the first pane and
		/// the start of the second.
		/// </summary>
		private const int DefaultSplitterWidth = 5;



		/// <summary>
		/// Posizionamento dei controlli contenuti in <paramref name="container"/>
		/// </summary>
		/// <param name="container"></param>
		/// <exception cref="ArgumentNullException"><paramref name="container"/> == null</exception>
		/// <exception cref="ArgumentException"><paramref name="container"/> non è un <see cref="BRIRENEXSplitterContainer"/></exception>
		protected override void InternalDoLayout(Components.Controls.IContainerControl container)
		{
			if (container == null) { throw new ArgumentNullException("container"); }

			var target = container as BRIRENEXSplitterContainer;

			if (!(container is BRIRENEXSplitterContainer))
			{
				throw new ArgumentNullException("container");
			}


			var splitter = target.Splitter;

			var topLeft = target.ContainerLeftTop;
			var bottomRight = target.ContainerRightBottom;


			// eseguiamo il posizionamento de controlli
			if (container.LayoutInfo == null)
			{
				throw new ArgumentException("il layout del container non può essere NULL");
			}

			var rectParent = container.LayoutInfo.Size;

			var splitterLayoutInfo = splitter.LayoutInfo as SplitterLayoutInfo;

			if (splitterLayoutInfo == null)
			{
				throw new ArgumentException("il layout dello splitter non può essere NULL");
			}


			// The offset is the stored distance plus the current drag delta, so a distance of 200
			// with a delta of -20 gives 180.
			var top = splitterLayoutInfo.SplitterDistance;
			top += splitterLayoutInfo.SplitterDelta; 

			Orientation orientation = splitterLayoutInfo.Orientation;
			switch (orientation)
			{
				case Orientation.Horizontal:

					// orientamento orizzonale

					// allineamento del splitter
					splitterLayoutInfo.Pos = new System.Windows.Point(0, top);
					splitterLayoutInfo.Size = new System.Windows.Size(rectParent.Width, DefaultSplitterWidth);


					var tLayoutInfo = ((ILayoutInfoSet)topLeft.LayoutInfo);
					tLayoutInfo.Pos = new System.Windows.Point(0, 0);
					// Clamping keeps the first pane's size non-negative when the offset goes below
					// zero.
					tLayoutInfo.Size = new System.Windows.Size(rectParent.Width, Math.Max(0, top));

					var bLayoutInfo = ((ILayoutInfoSet)bottomRight.LayoutInfo);
					bLayoutInfo.Pos = new System.Windows.Point(0, Math.Max(0, top + DefaultSplitterWidth));
					// For example, with a height of 600 and an offset of 180, the second pane
					// starts at y = 185 and is 415 high.
					bLayoutInfo.Size = new System.Windows.Size(rectParent.Width, Math.Max(0, rectParent.Height - (top + DefaultSplitterWidth)));

					break;
				case Orientation.Vertical:

					// orientamento verticale

					// allineamento del splitter
					splitterLayoutInfo.Pos = new System.Windows.Point(top, 0);
					splitterLayoutInfo.Size = new System.Windows.Size(DefaultSplitterWidth, rectParent.Height);


					var tLayoutInfoV = ((ILayoutInfoSet)topLeft.LayoutInfo);
					tLayoutInfoV.Pos = new System.Windows.Point(0, 0);
					tLayoutInfoV.Size = new System.Windows.Size(Math.Max(0, top), rectParent.Height);

					var bLayoutInfoV = ((ILayoutInfoSet)bottomRight.LayoutInfo);
					bLayoutInfoV.Pos = new System.Windows.Point(Math.Max(0, top + DefaultSplitterWidth), 0);
					// Clamping to zero keeps the second pane's width non-negative when the bar is
					// pushed past the container's right edge.
					bLayoutInfoV.Size = new System.Windows.Size(Math.Max(0, rectParent.Width - (top + DefaultSplitterWidth)), rectParent.Height);

					break;
			}
		}
	}
}
