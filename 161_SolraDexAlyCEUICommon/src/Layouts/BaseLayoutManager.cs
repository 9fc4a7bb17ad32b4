using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
	/// <summary>
	/// Base per le classi che implementano <see cref="ILayoutManager"/>
	/// </summary>
	public abstract class BaseLayoutManager : ILayoutManager
	{
		/// <summary>
		/// Logger del framework
		/// </summary>
		protected static readonly ILogManager Logger = FrameworkServices.Logger;

		/// <summary>
		///  Posizionamento dei controlli figli del <paramref name="container"/>
		/// </summary>
		/// <param name="container"></param>
		/// <exception cref="ArgumentNullException"><paramref name="container"/> == null</exception>
		protected abstract void InternalDoLayout(IContainerControl container);


		/// <summary>
		/// Esegue il posizionamento dei controlli
		/// </summary>
		/// <param name="container">Container di cui eseguire il posizionamento dei figli</param>
		/// <exception cref="ArgumentNullException"><paramref name="container"/> == null</exception>
		public void DoLayout(IContainerControl container)
		{
			// Checked here as well as in the overrides, so LayoutComputed is never reached for a
			// null container.
			if (container == null) { throw new ArgumentNullException("container"); }

			// posizionameno dei figli
			InternalDoLayout(container);

			// notifica della conclusione del posizionamente dei figli, se l'implementazione di IContainerControl
			// è un BaseControl

			var target = container as BaseControl;

			// Containers that are not a BaseControl still get their children placed, but they
			// receive no completion notification.
			if (target != null)
			{
				// Runs only after InternalDoLayout has returned, so the notified control sees the
				// final positions and sizes of its children.
				target.LayoutComputed();
			}
		}


		
		/// <summary>
		/// Prende l'elenco dei <see cref="IContainerControl.GetControls()">controlli</see> dal
		/// <paramref name="container"/> di cui il <see cref="BaseComponent.LayoutInfo"/>
		/// rispetto il tipo di <typeparamref name="TLayoutInfo"/>
		/// </summary>
		/// <typeparam name="TLayoutInfo">Tipo di LayoutInfo atteso</typeparam>
		/// <param name="container">Contenitore dei controlli</param>
		/// <exception cref="ArgumentNullException"><paramref name="container"/> == null</exception>
		/// <returns></returns>
		public virtual IEnumerable<BaseControl> TakeControls<TLayoutInfo>(IContainerControl container) where TLayoutInfo : ILayoutInfo
		{
			if (container == null) { throw new ArgumentNullException("container"); }

			// Materialised once, so the check below and the returned filter both work on the same
			// snapshot.
			IList<BaseControl> controls = container.GetControls().ToList();


			// A mismatch is only logged, never thrown, and controls with another LayoutInfo type
			// are dropped from the result.
			if (!controls.All(c => c.LayoutInfo is TLayoutInfo) && Logger.IsWarnEnabled())
			{
				Logger.Warn("Detected LayoutInfo different than expected type '{0}'", typeof(TLayoutInfo).Name);
			}

			// non ritornare mainToolbar controls come UnknowLayoutInfo, che succedeva quando chiudevi un vb che aveva i tab
			return controls.Where(c => c.LayoutInfo is TLayoutInfo);
		}
	}
}
