/*
 * Describes a split container whose Orientation and SplitterDistance are handed to the
 * TMSSplitterContainer constructor, with children and active-item bindings handled by the
 * container base.
 */
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Bindings;
using SolraDex.AlyCE.UI.Common.Layouts;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Panels {

	/// <summary>
	/// 
	/// </summary>
	public class TMSSplitterContainerDescriptor : ContainerControlDescriptor {

		/// <summary>
		/// 
		/// </summary>
		public Orientation Orientation { get; set; }
		/// <summary>
		/// 
		/// </summary>
		public int SplitterDistance { get; set; }

		/// <summary>
		/// 
		/// </summary>
		/// <param name="name">The name.</param>
		public TMSSplitterContainerDescriptor(string name)
			: base(name) {
		}

		/// <summary>
		/// 
		/// </summary>
		/// <returns></returns>
		public override BaseControl CreateControl() {
			// Values are read at creation, so later changes affect only controls created
			// afterwards; if never set they are Horizontal and 0.
			return Init(new TMSSplitterContainer(Orientation, SplitterDistance));
		}
	}
}
