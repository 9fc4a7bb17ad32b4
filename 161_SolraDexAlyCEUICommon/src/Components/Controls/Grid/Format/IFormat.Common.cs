/*
 * Gives each IFormat a background colour from its MessagePriority and a font colour fixed to the
 * mapping for None.
 */
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Format {

    public abstract class FormatBase : IFormat {
        protected FormatBase() { }
        /// <summary>
        /// Left unset, the priority is None, so the background is an empty string.
        /// </summary>
        public Common.MessagePriority MessagePriority { get; set; }

        string IFormat.BackColor {
            get { return Common.GetColorFromMessagePriority(MessagePriority); }
        }

        string IFormat.FontColor {
            get { return Common.GetColorFromMessagePriority(Common.MessagePriority.None); }
        }

    }
}
