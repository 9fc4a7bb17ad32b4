/*
 * Describes one production operation for import as a mutable data contract built on
 * ProgressElementsDTO. The constructor takes non-nullable numbers and turns a zero in Progsubrow,
 * Phasecode, Prevphasecode or Pieceheight into null. Callers with no value for these therefore
 * pass 0, and the serialized record carries null for the matching member. Every other value is
 * copied as given. Every property has a public setter, so values can still be changed after
 * construction. ProductionOperationCHImportListDTO groups these records through
 * ProgressElementsListDTO.
 */
using System.Runtime.Serialization;
using PELTEVIK.Models.ImportCO;

namespace PELTEVIK.Models.ImportCH
{
    /// <summary>
    /// An empty namespace makes DataContractSerializer emit these members with no XML namespace.
    /// </summary>
    [DataContract(Namespace = "")]
    public class ProductionOperationCHImportDTO : ProgressElementsDTO
    {

        /// <summary>
        /// Property names are lowercase and DataMember sets no Name, so the serialized element
        /// names are exactly these lowercase identifiers.
        /// </summary>
        [DataMember]
        public int type { get; set; }
        [DataMember]
        public string regnr { get; set; }
        [DataMember]
        public string regnrgen { get; set; }
        [DataMember]
        public int progrow { get; set; }
        [DataMember]
        public int? progsubrow { get; set; }
        [DataMember]
        public double? phasecode { get; set; }
        [DataMember]
        public int islastphase { get; set; }
        [DataMember]
        public string typeop { get; set; }
        [DataMember]
        public string container { get; set; }
        [DataMember]
        public string location { get; set; }
        [DataMember]
        public double? prevphasecode { get; set; }
        [DataMember]
        public string unloadtypeop { get; set; }
        [DataMember]
        public string unloadcontainer { get; set; }
        [DataMember]
        public string unloadlocation { get; set; }
        [DataMember]
        public double company { get; set; }
        [DataMember]
        public string part { get; set; }
        [DataMember]
        public string partconfig { get; set; }
        [DataMember]
        public string lot { get; set; }
        [DataMember]
        public string sn { get; set; }
        [DataMember]
        public double qty1 { get; set; }
        /// <summary>
        /// qty1 and qty2 are plain doubles with no zero-to-null conversion, so a quantity of 0 is
        /// serialized as 0.
        /// </summary>
        [DataMember]
        public double qty2 { get; set; }

        [DataMember]
        public string project { get; set; }
        [DataMember]
        public string sproject { get; set; }
        [DataMember]
        public string node { get; set; }
        [DataMember]
        public string workorder { get; set; }
        [DataMember]
        public string sworkorder { get; set; }
        [DataMember]
        public string bath { get; set; }
        [DataMember]
        public string line { get; set; }
        [DataMember]
        public string season { get; set; }
        [DataMember]
        public string piece { get; set; }
        [DataMember]
        public double? pieceheight { get; set; }
        [DataMember]
        public string perskey1 { get; set; }
        [DataMember]
        public string perskey2 { get; set; }
        [DataMember]
        public string perskey3 { get; set; }
        [DataMember]
        public string perskey4 { get; set; }
        [DataMember]
        public string perskey5 { get; set; }
        [DataMember]
        public string warehouse { get; set; }


        /// <summary>
        /// Parameters mirror the property names in capitalized form and are all positional, with
        /// operationType last. Progsubrow, Phasecode, Prevphasecode and Pieceheight are
        /// non-nullable here, so passing zero is the only way to get null in the matching property.
        /// </summary>
        public ProductionOperationCHImportDTO(int Type, string Regnr, string Regnrgen, int Progrow, int Progsubrow, double Phasecode, int Islastphase,
            string Typeop, string Container, string Location, double Prevphasecode, string Unloadtypeop, string Unloadcontainer, string Unloadlocation,
            double Company, string Part, string Partconfig, string Lot, string Sn, double Qty1, double Qty2, string Project, string Sproject, string Node, string Workorder, string Sworkorder, 
            string Bath, string Line, string Season, string Piece, double Pieceheight, string Perskey1, string Perskey2, string Perskey3, string Perskey4, string Perskey5, string Warehouse, ImportOperationType operationType) : base(operationType)
        {
            type = Type;
            regnr = Regnr;
            regnrgen = Regnrgen;
            progrow = Progrow;
            // Example: Progsubrow 0 stores null and Progsubrow 2 stores 2. The cast to int? gives
            // both branches of the conditional the same nullable type.
            progsubrow = Progsubrow == 0 ? null : (int?)Progsubrow;
            // Phasecode 0 becomes null and Phasecode 10 stays 10.0. The test is exact, so only a
            // true zero is dropped.
            phasecode = Phasecode == 0 ? null : (double?)Phasecode;
            islastphase = Islastphase;
            typeop = Typeop;
            container = Container;
            location = Location;
            // The same exact zero test applies to prevphasecode. A value of 0 becomes null, while
            // a small value such as 0.0001 is kept.
            prevphasecode = Prevphasecode == 0 ? null : (double?)Prevphasecode;
            unloadtypeop = Unloadtypeop;
            unloadcontainer = Unloadcontainer;
            unloadlocation = Unloadlocation;
            company = Company;
            part = Part;
            partconfig = Partconfig;
            lot = Lot;
            sn = Sn;
            qty1 = Qty1;
            qty2 = Qty2;
            project = Project;
            sproject = Sproject;
            node = Node;
            workorder = Workorder;
            sworkorder = Sworkorder;
            bath = Bath;
            line = Line;
            season = Season;
            piece = Piece;
            // Pieceheight 0 becomes null and any nonzero height is kept.
            pieceheight = Pieceheight == 0 ? null : (double?)Pieceheight;
            perskey1 = Perskey1;
            perskey2 = Perskey2;
            perskey3 = Perskey3;
            perskey4 = Perskey4;
            perskey5 = Perskey5;
            warehouse = Warehouse;
        }
    }

    /// <summary>
    /// Adds no members; it only binds ProgressElementsListDTO to ProductionOperationCHImportDTO.
    /// </summary>
    [DataContract(Namespace = "")]
    public class ProductionOperationCHImportListDTO : ProgressElementsListDTO<ProductionOperationCHImportDTO>
    {
        public ProductionOperationCHImportListDTO() { }
    }

}
