/*
 * Represents one stock availability row for import as a mutable data contract on StockItemDTO. It
 * groups part, config, lot and project fields, document fields, warehouse, container and location,
 * two unit and quantity pairs, and the wmsQty pair. The constructor copies most values as given.
 * It turns zeros into null for pieceheight, custsupp, progsubrow, phasecode and both wmsQty
 * values, and it clears cstype together with custsupp. StockAvailabilityCHImportListDTO groups
 * these rows through StockItemListDTO.
 */
using System.Runtime.Serialization;
using PELTEVIK.Models.ImportCO;

namespace PELTEVIK.Models.ImportCH
{
    [DataContract(Namespace = "")]
    public class StockAvailabilityCHImportDTO: StockItemDTO
    {
        [DataMember] public double company { get; set; }
        [DataMember] public string part { get; set; }
        [DataMember] public string config { get; set; }
        [DataMember] public string lot { get; set; }
        [DataMember] public string sn { get; set; }
        [DataMember] public string project { get; set; }
        [DataMember] public string sproject { get; set; }
        [DataMember] public string node { get; set; }
        [DataMember] public string workorder { get; set; }
        [DataMember] public string sworkorder { get; set; }
        [DataMember] public string season { get; set; }
        [DataMember] public string line { get; set; }
        [DataMember] public string bath { get; set; }
        [DataMember] public string piece { get; set; }
        [DataMember] public double? pieceheight { get; set; }
        [DataMember] public short? cstype { get; set; }
        [DataMember] public int? custsupp { get; set; }
        [DataMember] public string regnr { get; set; }
        [DataMember] public int progrow { get; set; }
        [DataMember] public int? progsubrow { get; set; }
        [DataMember] public string regnrgen { get; set; }
        [DataMember] public double? phasecode { get; set; }
        [DataMember] public string persfield1 { get; set; }
        [DataMember] public string persfield2 { get; set; }
        [DataMember] public string persfield3 { get; set; }
        [DataMember] public string persfield4 { get; set; }
        [DataMember] public string persfield5 { get; set; }
        [DataMember] public string warehouse { get; set; }
        [DataMember] public string container { get; set; }
        [DataMember] public string location { get; set; }
        [DataMember] public string um1 { get; set; }
        /// <summary>
        /// qty1 and qty2 are non-nullable doubles and are not converted, so a zero quantity is kept
        /// as 0, unlike wmsQty1 and wmsQty2.
        /// </summary>
        [DataMember] public double qty1 { get; set; }
        [DataMember] public string um2 { get; set; }
        [DataMember] public double qty2 { get; set; }
        [DataMember] public string singleResult { get; set; }
        [DataMember] public double? wmsQty1 { get; set; }
        [DataMember] public double? wmsQty2 { get; set; }
        [DataMember]
        public string typeop { get; set; }
        /// <summary>
        /// Every parameter is positional with no default, including the nullable ones, so callers
        /// must pass null explicitly where they have nothing. operationType is last.
        /// </summary>
        public StockAvailabilityCHImportDTO(double Company, string Part, string Config, string Lot, string Sn, string Project, string Sproject, string Node, string Workorder, string Sworkorder, string Season, string Line,
                                            string Bath, string Piece, double? Pieceheight, short? Cstype, int? Custsupp, string Regnr, int Progrow, int? Progsubrow, string Regnrgen, double Phasecode, string Persfield1, string Persfield2, string Persfield3, string Persfield4,
                                            string Persfield5, string Warehouse, string Container, string Location, string Um1, double Qty1, string Um2, double Qty2 , string SingleResult, double? WmsQty1,double? WmsQty2, string Typeop, ImportOperationType operationType) : base(operationType)
        {
            company = Company;
            part = Part;
            config = Config;
            lot = Lot;
            sn = Sn;
            project = Project;
            sproject = Sproject;
            node = Node;
            workorder = Workorder;
            sworkorder = Sworkorder;
            season = Season;
            line = Line;
            bath = Bath;
            piece = Piece;
            // Pieceheight is already nullable, so the comparison is lifted. null == 0 is false, so
            // null passes through, 0 becomes null and any other height is kept.
            pieceheight = Pieceheight == 0? null : Pieceheight;
            // cstype is tested against Custsupp, not Cstype. With Custsupp 0, both cstype and
            // custsupp become null. With Custsupp null, cstype keeps Cstype and custsupp stays
            // null. With Custsupp 15, both keep their inputs.
            cstype = Custsupp == 0 ? null : Cstype;
            custsupp= Custsupp == 0 ? null : Custsupp;
            regnr = Regnr;
            progrow = Progrow;
            // Progsubrow is nullable, so both null and 0 end up as null in progsubrow.
            progsubrow = Progsubrow == 0 ? null : Progsubrow;
            regnrgen = Regnrgen;
            // Phasecode is a non-nullable parameter, so the cast is needed to make null a valid
            // branch; Phasecode 0 becomes null.
            phasecode = Phasecode == 0 ? null : (double?)Phasecode;
            persfield1 = Persfield1;
            persfield2 = Persfield2;
            persfield3 = Persfield3;
            persfield4 = Persfield4;
            persfield5 = Persfield5;
            warehouse = Warehouse;
            container = Container;
            location = Location;
            um1 = Um1;
            qty1 = Qty1;
            um2 = Um2;
            qty2 = Qty2;
            singleResult = SingleResult;
            // Both wms quantities follow the lifted rule: null stays null, 0 becomes null, and any
            // other value is kept.
            wmsQty1 = WmsQty1 == 0? null : WmsQty1;
            wmsQty2 = WmsQty2 == 0? null : WmsQty2;
            typeop = Typeop;
        }
    }

    /// <summary>
    /// Adds no members; it only binds StockItemListDTO to StockAvailabilityCHImportDTO.
    /// </summary>
    [DataContract(Namespace = "")]
    public class StockAvailabilityCHImportListDTO : StockItemListDTO<StockAvailabilityCHImportDTO>
    {
        public StockAvailabilityCHImportListDTO() { }
    }

}
