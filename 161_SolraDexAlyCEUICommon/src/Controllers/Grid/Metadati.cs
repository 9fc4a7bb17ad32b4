/*
 * Holds the cell, row and column format lists of a grid, which the constructor starts empty so
 * callers can add to them at once.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Format;

namespace SolraDex.AlyCE.UI.Common.Controllers.Grid
{
    class Metadati
    {
        public Metadati()
        {
            CellsFormats = new List<IFormatCell>();
            RowsFormats = new List<RowFormat>();
            ColsFormats = new List<ColFormat>();
        }


        public IList<IFormatCell> CellsFormats { get; set; }
        public IList<RowFormat> RowsFormats { get; set; }
        public IList<ColFormat> ColsFormats { get; set; }
    }
}
