/*
 * Gathers production operation rows and converts them, in insertion order, into a
 * ProductionOperationCHImportListDTO whose progressElements list holds one Write entry per row.
 */
using System.Collections.Generic;
using PELTEVIK.Models.ImportCH;

namespace PELTEVIK.Models.ComInteropDTO
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.Serialization.DataContract(Namespace = "")]
    public class ProductionOperation : IProductionOperation
    {
        /// <summary>
        /// Rows hands out the live list, so additions made through it and through Add end up in the
        /// same collection.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public List<IProductionOperationRow> Rows
        {
            get
            {
                return _rows;
            }
        }

        public void Add(IProductionOperationRow row)
        {
            _rows.Add(row);
        }


        private List<IProductionOperationRow> _rows;
        public ProductionOperation()
        {
            _rows = new List<IProductionOperationRow>();
        }
 
        public ProductionOperationCHImportListDTO ToImportListDTO()
        {
            ProductionOperationCHImportListDTO importListDTO = new ProductionOperationCHImportListDTO();
            // The list is assigned here before any Add, so whatever initial value the import DTO
            // gives progressElements does not matter on this path. An empty ProductionOperation
            // yields an empty list, not null.
            importListDTO.progressElements = new List<ProductionOperationCHImportDTO>();
            foreach (IProductionOperationRow row in _rows)
            {
                // Arguments are passed field for field in the constructor's positional order,
                // ending with the Write operation type. Unlike ProcessBody, no value is converted
                // or replaced with null.
                importListDTO.progressElements.Add(new ProductionOperationCHImportDTO(row.type, row.regnr, row.regnrgen
                    , row.progrow, row.progsubrow, row.phasecode, row.islastphase, row.typeop, row.container, row.location
                    , row.prevphasecode, row.unloadtypeop, row.unloadcontainer, row.unloadlocation, row.company, row.part
                    , row.partconfig, row.lot, row.sn, row.qty1, row.qty2, row.project, row.sproject, row.node, row.workorder
                    , row.sworkorder, row.bath, row.line, row.season, row.piece, row.pieceheight, row.perskey1, row.perskey2, row.perskey3
                    , row.perskey4, row.perskey5, row.warehouse, Models.ImportCO.ImportOperationType.Write));

            }
            return importListDTO;
        }
    }
}
