/*
 * Holds the values of one production operation row under lower-case property names.
 * ProductionOperation copies each field into a ProductionOperationCHImportDTO, and the row can
 * also build a one-entry import list on its own.
 */
using PELTEVIK.Models.ImportCH;

namespace PELTEVIK.Models.ComInteropDTO
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.Serialization.DataContract(Namespace = "")]
    public class ProductionOperationRow : IProductionOperationRow
    {
        /// <summary>
        /// None of the properties has a DataMember attribute, so under this class's DataContract a
        /// data-contract serializer writes none of them. COM callers reach them through
        /// IProductionOperationRow.
        /// </summary>
        public int type { get; set; }

        public string regnr { get; set; }

        public string regnrgen { get; set; }

        public int progrow { get; set; }

        public int progsubrow { get; set; }

        /// <summary>
        /// phasecode, prevphasecode and company are doubles here, unlike the int PhaseCode and
        /// Company in the Process classes, so whole numbers are not enforced.
        /// </summary>
        public double phasecode { get; set; }

        public int islastphase { get; set; }

        public string typeop { get; set; }

        public string container { get; set; }

        public string location { get; set; }

        public double prevphasecode { get; set; }

        public string unloadtypeop { get; set; }

        public string unloadcontainer { get; set; }

        public string unloadlocation { get; set; }

        public double company { get; set; }

        public string part { get; set; }

        public string partconfig { get; set; }

        public string lot { get; set; }

        public string sn { get; set; }

        /// <summary>
        /// qty1 and qty2 are doubles and keep about fifteen significant digits, more than the float
        /// quantities of ProcessRow.
        /// </summary>
        public double qty1 { get; set; }

        public double qty2 { get; set; }

        public string project { get; set; }

        public string sproject { get; set; }

        public string node { get; set; }

        public string workorder { get; set; }

        public string sworkorder { get; set; }

        public string bath { get; set; }

        public string line { get; set; }

        public string season { get; set; }

        public string piece { get; set; }

        public double pieceheight { get; set; }

        public string perskey1 { get; set; }

        public string perskey2 { get; set; }

        public string perskey3 { get; set; }

        public string perskey4 { get; set; }

        public string perskey5 { get; set; }

        public string warehouse { get; set; }

        /// <summary>
        /// Builds a list holding this one row as a Write entry, with arguments in the same order
        /// ProductionOperation uses, so both paths produce matching entries for the same values.
        /// </summary>
        public ProductionOperationCHImportListDTO ToImportListDTO(short headerState)
        {
            ProductionOperationCHImportListDTO importListDTO = new ProductionOperationCHImportListDTO();
            importListDTO.progressElements.Add(new ProductionOperationCHImportDTO(type, regnr, regnrgen
                    , progrow, progsubrow, phasecode, islastphase, typeop, container, location
                    , prevphasecode, unloadtypeop, unloadcontainer, unloadlocation, company, part
                    , partconfig, lot, sn, qty1, qty2, project, sproject, node, workorder
                    , sworkorder, bath, line, season, piece, pieceheight, perskey1, perskey2, perskey3
                    , perskey4, perskey5, warehouse, Models.ImportCO.ImportOperationType.Write));
            return importListDTO;
        }
    }
}
