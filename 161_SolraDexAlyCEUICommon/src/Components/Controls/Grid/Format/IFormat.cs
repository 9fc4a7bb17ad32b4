/*
 * Defines the format targets: columns, rows, cells and cells with a message all take their
 * priority-based colours from FormatBase. CellFormatCustom instead carries explicit colours fixed
 * when it is constructed.
 */
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Format {

    public class ColFormat : FormatBase {
        public ColFormat(ICol c) {
            this.Col = c;
        }

        /// <summary>
        /// Set only by the constructor.
        /// </summary>
        public ICol Col { get; private set; }
        
    }

    public class RowFormat : FormatBase {
        public RowFormat(IRow r) {
            this.Row = r;
        }

        public IRow Row { get; private set; }

    }

    public class CellFormat : FormatBase, IFormatCell {
        public CellFormat(ICell cella) {
            this.Cell = cella;

        }
        public ICell Cell { get; private set; }

    }

    public class CellFormatWithMessage : CellFormat {
        public CellFormatWithMessage(ICell cella) : base(cella) { }
        /// <summary>
        /// Carries text alongside the cell's priority-based colours.
        /// </summary>
        public string Message { get; set; }
    }

    /// <summary>
    /// Used by the callbacks in Common. Its colours are stored once and cannot change.
    /// </summary>
    internal class CellFormatCustom : IFormatCell {
        readonly string _backColor;
        readonly string _fontColor;

        public CellFormatCustom(ICell cella, string backColor, string fontColor) {
            Cell = cella;
            _backColor = backColor;
            _fontColor = fontColor;
        }

        /// <summary>
        /// The two-argument form uses an empty font colour.
        /// </summary>
        public CellFormatCustom(ICell cella, string backColor) :
            this(cella, backColor, string.Empty) {
        }

        public ICell Cell { get; private set; }

        string IFormat.BackColor {
            get { return _backColor; }
        }

        string IFormat.FontColor {
            get { return _fontColor; }
        }
    }
}
