/*
 * Holds one stock availability row under lower-case property names. StockAvailability copies it
 * field for field into a StockAvailabilityCHImportDTO, and the row can also build a one-entry
 * import list itself.
 */
using PELTEVIK.Models.ImportCH;

namespace PELTEVIK.Models.ComInteropDTO
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.Serialization.DataContract(Namespace = "")]
    public class StockAvailabilityRow : IStockAvailabilityRow
    {
        /// <summary>
        /// No property here has a DataMember attribute, so data-contract serialization of this
        /// class writes none of them. COM callers reach them through IStockAvailabilityRow.
        /// </summary>
        public double company { get; set; }

        public string part { get; set; }

        public string config { get; set; }

        public string lot { get; set; }

        public string sn { get; set; }

        public string project { get; set; }

        public string sproject { get; set; }

        public string node { get; set; }

        public string workorder { get; set; }

        public string sworkorder { get; set; }

        public string season { get; set; }

        public string line { get; set; }

        public string bath { get; set; }

        public string piece { get; set; }

        public double pieceheight { get; set; }

        /// <summary>
        /// cstype is a short and custsupp an int, and both are passed on as they are, with no
        /// zero-to-null step of the kind ProcessHeader uses.
        /// </summary>
        public short cstype { get; set; }

        public int custsupp { get; set; }

        public string regnr { get; set; }

        public int progrow { get; set; }

        public int progsubrow { get; set; }

        public string regnrgen { get; set; }

        public double phasecode { get; set; }

        public string persfield1 { get; set; }

        public string persfield2 { get; set; }

        public string persfield3 { get; set; }

        public string persfield4 { get; set; }

        public string persfield5 { get; set; }

        public string warehouse { get; set; }

        public string container { get; set; }

        public string location { get; set; }

        public string um1 { get; set; }

        /// <summary>
        /// qty1 and qty2 sit beside wmsQty1 and wmsQty2 as separate doubles. Nothing here compares
        /// the two pairs or derives one from the other.
        /// </summary>
        public double qty1 { get; set; }

        public string um2 { get; set; }

        public double qty2 { get; set; }

        /// <summary>
        /// singleResult is a free string passed through untouched.
        /// </summary>
        public string singleResult { get; set; }

        public double wmsQty1 { get; set; }

        public double wmsQty2 { get; set; }

        public string typeop { get; set; }

        /// <summary>
        /// Wraps this single row as one Write entry, with arguments in the same order
        /// StockAvailability uses, so both paths produce identical entries for the same values.
        /// </summary>
        public StockAvailabilityCHImportListDTO ToImportListDTO(short headerState)
        {
            StockAvailabilityCHImportListDTO importListDTO = new StockAvailabilityCHImportListDTO();
            importListDTO.stockItems.Add(new StockAvailabilityCHImportDTO(company, part, config,
                lot, sn, project, sproject, node,
                workorder, sworkorder, season, line,
                bath, piece, pieceheight, cstype, custsupp,
                regnr, progrow, progsubrow, regnrgen, phasecode,
                persfield1, persfield2, persfield3, persfield4, persfield5,
                warehouse, container, location, um1, qty1, um2, qty2, singleResult,
                wmsQty1, wmsQty2, typeop, Models.ImportCO.ImportOperationType.Write));
            return importListDTO;
        }
    }
}
