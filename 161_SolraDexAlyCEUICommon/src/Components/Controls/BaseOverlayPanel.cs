using System;
using System.Windows;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
	/// <summary>
	/// Base for all controls to be used with Overlay functionality.
	/// <see cref="IOverlayPanel">here</see> for more info.
	/// </summary>
	public abstract class BaseOverlayPanel: TMSFrame, IOverlayPanel
	{
		/// <summary>
		/// Gets a size used to calculate the position.
		/// </summary>
		/// <remarks>If the panel size can change, you need to refresh the position</remarks>
		public abstract Size PanelSize { get; }

		/// <summary>
		/// Creates the controls. Called by <see cref="Activate"/>
		/// </summary>
		public abstract void CreateControls();

		/// <summary>
		/// Creates panel with a border
		/// </summary>
		/// <param name="parent"><see cref="ISupportsOverlayPanel"/> parent of this panel</param>
		/// <see cref="BaseOverlayPanel(ISupportsOverlayPanel, bool)"/>
		public BaseOverlayPanel(ISupportsOverlayPanel parent) : this(parent, false) { }

		/// <summary>
		/// Creates panel
		/// </summary>
		/// <param name="parent"><see cref="ISupportsOverlayPanel"/> parent of this panel</param>
		/// <param name="hasBorder">Indicates if panel has border</param>
		public BaseOverlayPanel(ISupportsOverlayPanel parent, bool hasBorder) : base(hasBorder)
		{
			// Rejecting null here lets every other member use OverlayParent without a check.
			if (parent == null)
				throw new ArgumentNullException("parent");

			this.OverlayParent = parent;
		}

		/// <summary>
		/// Gets an <see cref="ISupportsOverlayPanel">overlay panel parent</see>
		/// </summary>
		public ISupportsOverlayPanel OverlayParent { get; private set; }

		/// <summary>
		/// Indicates if the panel will be automatically hidden on some user interactions with host control
		/// or will be controlled by derived functionality
		/// </summary>
		public virtual HideMode HideMode
		{
			get { return HideMode.Manual; }
		}

		/// <summary>
		/// Activates the panel; calls a <see cref="CreateControls"/>
		/// </summary>
		public override void Activate()
		{
			// An already active panel is left as it is, so repeated calls neither rebuild the
			// controls nor move the panel.
			if (this.IsActive)
				return;

			// Controls are created before the position is calculated, and both happen before the
			// base activation.
			this.CreateControls();
			this.CalculatePosition();
			base.Activate();
		}

		/// <summary>
		/// Shows the pane
		/// </summary>
		public void Show()
		{
			var handler = this.OverlayParent.Handler;
			if (handler == null)
			{
				string errLog = string.Format("Cannot show panel because Handler of parent '{0}' is null", this.OverlayParent);
				if (Logger.IsWarnEnabled()) Logger.Warn(errLog);
				throw new InvalidOperationException(errLog);
			}
			else
			{
				handler.ShowOverlayPanel(this);
			}
		}

		/// <summary>
		/// Hides the panel
		/// </summary>
		public void Hide()
		{
			var handler = this.OverlayParent.Handler;
			if (handler == null)
			{
				string errLog = string.Format("Cannot hide panel because Handler of parent '{0}' is null", this.OverlayParent);
				if (Logger.IsErrorEnabled()) Logger.Error(errLog);
				throw new InvalidOperationException(errLog);
			}
			else
			{
				handler.HideOverlayPanel(this);
			}
		}

		/// <summary>
		/// Calculates position;
		/// </summary>
		private void CalculatePosition()
		{
			// uses parent position, size
			var parentPos = OverlayParent.PanelPosition;
			var parentSize = this.PanelSize;
			var host = OverlayParent.Handler;
			if (host == null)
			{
				// Unlike Show and Hide, a missing handler here only logs; LayoutInfo keeps its
				// previous value and activation goes on.
				if (Logger.IsWarnEnabled()) Logger.Warn("Cannot calculate position because Handler of parent '{0}' is null", this.OverlayParent);
				return;
			}

			// The panel origin is the parent's panel position shifted by the parent's absolute
			// position, e.g. (10,20) plus (100,50) gives (110,70).
			double left = parentPos.X + OverlayParent.AbsolutePos.X, top = parentPos.Y + OverlayParent.AbsolutePos.Y;
			// final width, height
			double w = parentSize.Width, h = parentSize.Height;
			// host width and height
			double hostW = 0, hostH = 0;
			var sz = host.Size;
			hostW = sz.Width;
			hostH = sz.Height;
			// if exceeds the control borders, adjust so it does not exceed it
			if (left + w > hostW) left = hostW - w;
			if (top + h > hostH) top = hostH - h;
			this.LayoutInfo = new AbsoluteLayoutInfo(new Point(left, top), new Size(w, h));
		}
	}
}
