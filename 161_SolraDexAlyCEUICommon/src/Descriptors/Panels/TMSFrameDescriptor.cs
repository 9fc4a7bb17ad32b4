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
	public class TMSFrameDescriptor : ContainerControlDescriptor {
		/// <summary>
		/// 
		/// </summary>
		/// <param name="name">The name.</param>
		public TMSFrameDescriptor(string name)
			: base(name) {
		}

		/// <summary>
		/// [facoltativo] True per avere i bordi di attorno al controllo TMSFrame.
		/// </summary>
		public bool? HasBorder { get; set; }

		/// <summary>
		/// 
		/// </summary>
		/// <returns></returns>
		public override BaseControl CreateControl() {
			var control = new TMSFrame { Caption = Caption };
			// HasBorder is nullable so an unset value leaves the TMSFrame default untouched; only
			// an explicit true or false overrides it.
			if (HasBorder.HasValue) {
				control.HasBorder = HasBorder.Value;
			}
			// Init runs after the border is set, so shared setup sees the final border state.
			return Init(control);
		}
	}
}
