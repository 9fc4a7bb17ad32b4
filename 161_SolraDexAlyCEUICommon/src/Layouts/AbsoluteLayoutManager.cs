using System;
using System.Windows;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
	/// <summary>
	/// Classe per l'implementazioni dei posizionamenti dei controlli
	/// mediate <see cref="AbsoluteLayoutInfo"/> 
	/// </summary>
	public class AbsoluteLayoutManager : BaseLayoutManager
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
			var controls = TakeControls<AbsoluteLayoutInfo>(container);

			// The container's Delta is applied to every anchored child.
			var delta = container.LayoutInfo.Delta();

			foreach (var control in controls)
			{
				DoLayout(control, delta);
			}
		}

		private static void DoLayout(BaseComponent control, Point delta)
		{
			var info = (AbsoluteLayoutInfo)control.LayoutInfo;

			var pt = info.Pos;

			// Only Bottom and Right anchors move a child, by the delta; Top and Left leave it at
			// its stored position, and the size is never changed.
			if (info.Anchor.HasFlag(Anchor.Bottom))
			{
				var newy = pt.Y + delta.Y;

				pt = new Point(pt.X, newy);
			}

			if (info.Anchor.HasFlag(Anchor.Right))
			{
				var newx = pt.X + delta.X;

				pt = new Point(newx, pt.Y);
			}

			// The new position is written back into the child's layout info, so a later call moves
			// the child again by whatever Delta returns then.
			info.Pos = pt;
		}
	}
}
