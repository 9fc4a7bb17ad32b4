/*
 * Collects stock availability rows and converts them, in insertion order, into a
 * StockAvailabilityCHImportListDTO whose stockItems list holds one Write entry per row.
 */
using System.Collections.Generic;
using PELTEVIK.Models.ImportCH;

namespace PELTEVIK.Models.ComInteropDTO
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.Serialization.DataContract(Namespace = "")]
    public class StockAvailability : IStockAvailability
    {
        /// <summary>
        /// Rows exposes the live list, so changes made through it are what ToImportListDTO later
        /// reads.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public List<IStockAvailabilityRow> Rows
        {
            get
            {
                return _rows;
            }
        }

        public void Add(IStockAvailabilityRow row)
        {
            _rows.Add(row);
        }

        private List<IStockAvailabilityRow> _rows;
        public StockAvailability()
        {
            _rows = new List<IStockAvailabilityRow>();
        }
        public StockAvailabilityCHImportListDTO ToImportListDTO()
        {
            StockAvailabilityCHImportListDTO importListDTO = new StockAvailabilityCHImportListDTO();
            // stockItems is assigned a fresh list before the loop, so an empty collection yields
            // an empty list rather than null, and nothing from any earlier value is kept.
            importListDTO.stockItems = new List<StockAvailabilityCHImportDTO>();
            foreach (IStockAvailabilityRow row in _rows)
            {
                // Every row field is passed through unchanged, including the wms quantities and
                // singleResult, in the constructor's positional order.
                importListDTO.stockItems.Add(new StockAvailabilityCHImportDTO(row.company, row.part, row.config,
                   row.lot, row.sn, row.project, row.sproject, row.node,
                   row.workorder, row.sworkorder, row.season, row.line,
                   row.bath, row.piece, row.pieceheight, row.cstype, row.custsupp,
                   row.regnr, row.progrow, row.progsubrow, row.regnrgen, row.phasecode,
                   row.persfield1, row.persfield2, row.persfield3, row.persfield4, row.persfield5,
                   row.warehouse, row.container, row.location, row.um1, row.qty1, row.um2, row.qty2, row.singleResult,
                   row.wmsQty1, row.wmsQty2, row.typeop, Models.ImportCO.ImportOperationType.Write));
            }
            return importListDTO;
        }
    }
}
