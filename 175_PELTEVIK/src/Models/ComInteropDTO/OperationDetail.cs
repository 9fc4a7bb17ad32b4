/*
 * Carries one detail record of an operation as a flat bag of properties with no logic of its own,
 * usable both from COM and through data-contract serialization. OperationMaster holds these in its
 * Details array. Because the class interface is suppressed, COM callers see only the members
 * declared on IOperationDetail, so a property added here stays invisible to them until the
 * interface declares it too. Every property has a DataMember with no name or order, so a
 * DataContractSerializer writes each one under its own name and in ordinal alphabetical order, not
 * in source order.
 */
namespace PELTEVIK.Models.ComInteropDTO
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.Serialization.DataContract(Namespace = "")]
    public class OperationDetail : IOperationDetail
    {
        /// <summary>
        /// Text values pass through as given. Nothing here trims them or checks their length, and
        /// an unset one stays null.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public string Bath { get; set; }
        /// <summary>
        /// Quantities are single-precision floats and keep about seven significant digits, so
        /// 123456789 is held as 123456792. Converting the value to decimal later cannot bring back
        /// the lost digits.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public float Blockqty1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Blockqty2 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Container { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Contresqty1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Contresqty2 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Custresqty1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Custresqty2 { get; set; }
        /// <summary>
        /// Id is a plain int whose default is 0, so a detail built without setting it cannot be
        /// told apart from one whose Id really is 0.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public int Id { get; set; }
        /// <summary>
        /// The transfer flags are typed short rather than bool, so any short value is accepted and
        /// nothing here limits them to two states.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public short IsLoadForTransfer { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public short IsUnloadForTransfer { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Line { get; set; }
        /// <summary>
        /// Movdate, like every date in this class, is kept as a string. No format is enforced or
        /// parsed here, so the code that writes it and the code that reads it must agree on one.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public string Movdate { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Node { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Note { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Package { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Parentcont { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string PartConfig { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Part { get; set; }
        /// <summary>
        /// The five Pers groups each hold two float quantities, next to Persfield1 to Persfield5
        /// further down. The numbering runs from 1 to 5 with no collection type behind it.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public float Pers1qty1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Pers1qty2 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Pers2qty1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Pers2qty2 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Pers3qty1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Pers3qty2 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Pers4qty1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Pers4qty2 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Pers5qty1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Pers5qty2 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Persfield1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Persfield2 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Persfield3 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Persfield4 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Persfield5 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Persresqty1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Persresqty2 { get; set; }
        /// <summary>
        /// Phasecode defaults to 0. ProcessHeader.PhaseCode differs: it starts at -1 and is sent as
        /// null when negative.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public int Phasecode { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Piece { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Pieceheight { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Prodresqty1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Prodresqty2 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public int ProgRow { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public int ProgSubrow { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Project { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Qcresqty1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Qcresqty2 { get; set; }
        /// <summary>
        /// Qty1 and Qty2 default to 0, and data-contract serialization writes value types even at
        /// their default, so an unset quantity goes out as 0 rather than being left out.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public float Qty1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Qty2 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Reason { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public short ReasonSign { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Regnr { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Regnrgen { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Season { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Sproject { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Stockqty1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public float Stockqty2 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Sworkorder { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Um1 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Um2 { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Whdep { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Workorder { get; set; }

        /// <summary>
        /// These sit apart from the rest in the source but are still ordered by name when
        /// serialized, so OperatorCode comes after Note and before Package in the output.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public string OperatorCode { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string OperatorName { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string OperatorSurname { get; set; }

        /// <summary>
        /// The Lot block holds the lot's identifiers and dates as strings. LotGuid is a string too,
        /// so no Guid parsing or validation happens on the way in or out.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public string Lot { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string LotExpdate { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string LotMadedate { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string LotCredate { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string LotRetestdate { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string LotDescription { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string LotGuid { get; set; }
        /// <summary>
        /// LotIndSource is the only numeric member of the Lot block and, like the other ints, is
        /// written as 0 when unset.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public int LotIndSource { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string LotNote { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string LotSuppLot { get; set; }
        /// <summary>
        /// Sn, SnDescription and SnNote are independent strings, and nothing here prevents a detail
        /// from carrying both a Lot and an Sn.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public string Sn { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string SnDescription { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string SnNote { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public int Whoper { get; set; }
        /// <summary>
        /// ProcessRow and the members after it mirror ProgRow, ProgSubrow, Phasecode, Regnr and
        /// Regnrgen under a ProcessRow prefix. They are separate properties, so setting one set
        /// leaves the other at its default of 0 or null.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public int ProcessRow { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public int ProcessRowProg { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public int ProcessRowProgSubrow { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public int ProcessRowPhaseCode { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string ProcessRowRegNr { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string ProcessRowRegNrGen { get; set; }

    }
}
