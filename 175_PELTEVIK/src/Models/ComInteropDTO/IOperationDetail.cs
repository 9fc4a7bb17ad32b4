/*
 * Declares the COM-visible dual interface for one detail line of an operation, through which a COM
 * client reads or writes every field of that line. The fields cover part, lot, serial and
 * container identifiers, paired quantities, lot metadata, operator data, custom fields and
 * references to a process row. IOperationMaster exposes an array of these through its Details
 * property.
 */
using System.Web.Services;
using System.Xml.Serialization;
using System.Runtime.InteropServices;

namespace PELTEVIK.Models.ComInteropDTO
{
    /// <summary>
    /// Members appear in alphabetical order, and a dual interface's vtable follows declaration
    /// order, so inserting a member in the middle shifts the slots that early-bound COM clients
    /// were compiled against.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IOperationDetail
    {
        string Bath { get; set; }
        /// <summary>
        /// Quantity fields come in pairs suffixed 1 and 2, in the same way as Um1 and Um2.
        /// </summary>
        float Blockqty1 { get; set; }
        float Blockqty2 { get; set; }
        string Container { get; set; }
        float Contresqty1 { get; set; }
        float Contresqty2 { get; set; }
        float Custresqty1 { get; set; }
        float Custresqty2 { get; set; }
        int Id { get; set; }
        /// <summary>
        /// These flags are short rather than bool, so they cross COM as 16-bit integers and not as
        /// VARIANT_BOOL, and any value in that range is accepted.
        /// </summary>
        short IsLoadForTransfer { get; set; }
        short IsUnloadForTransfer { get; set; }
        string Line { get; set; }
        string Lot { get; set; }
        /// <summary>
        /// The lot date fields and Movdate are plain strings, so the interface enforces no date
        /// format, and each implementer and caller must agree on one.
        /// </summary>
        string LotCredate { get; set; }
        string LotDescription { get; set; }
        string LotExpdate { get; set; }
        string LotGuid { get; set; }
        int LotIndSource { get; set; }
        string LotMadedate { get; set; }
        string LotNote { get; set; }
        string LotRetestdate { get; set; }
        string LotSuppLot { get; set; }
        string Movdate { get; set; }
        string Node { get; set; }
        string Note { get; set; }
        string OperatorCode { get; set; }
        string OperatorName { get; set; }
        string OperatorSurname { get; set; }
        string Package { get; set; }
        string Parentcont { get; set; }
        string Part { get; set; }
        string PartConfig { get; set; }
        /// <summary>
        /// The five Pers qty pairs and the five Persfield strings form numbered sets from 1 to 5,
        /// and adding a sixth means changing every implementing class.
        /// </summary>
        float Pers1qty1 { get; set; }
        float Pers1qty2 { get; set; }
        float Pers2qty1 { get; set; }
        float Pers2qty2 { get; set; }
        float Pers3qty1 { get; set; }
        float Pers3qty2 { get; set; }
        float Pers4qty1 { get; set; }
        float Pers4qty2 { get; set; }
        float Pers5qty1 { get; set; }
        float Pers5qty2 { get; set; }
        string Persfield1 { get; set; }
        string Persfield2 { get; set; }
        string Persfield3 { get; set; }
        string Persfield4 { get; set; }
        string Persfield5 { get; set; }
        float Persresqty1 { get; set; }
        float Persresqty2 { get; set; }
        int Phasecode { get; set; }
        string Piece { get; set; }
        float Pieceheight { get; set; }
        /// <summary>
        /// These six ProcessRow members mirror the detail's own Phasecode, ProgRow, ProgSubrow,
        /// Regnr and Regnrgen, with one set referring to the process row and the other to the
        /// detail itself.
        /// </summary>
        int ProcessRow { get; set; }
        int ProcessRowPhaseCode { get; set; }
        int ProcessRowProg { get; set; }
        int ProcessRowProgSubrow { get; set; }
        string ProcessRowRegNr { get; set; }
        string ProcessRowRegNrGen { get; set; }
        float Prodresqty1 { get; set; }
        float Prodresqty2 { get; set; }
        int ProgRow { get; set; }
        int ProgSubrow { get; set; }
        string Project { get; set; }
        float Qcresqty1 { get; set; }
        float Qcresqty2 { get; set; }
        float Qty1 { get; set; }
        float Qty2 { get; set; }
        string Reason { get; set; }  
        short ReasonSign { get; set; }
        string Regnr { get; set; }
        string Regnrgen { get; set; }
        string Season { get; set; }
        string Sn { get; set; }
        string SnDescription { get; set; }
        string SnNote { get; set; }
        string Sproject { get; set; }
        float Stockqty1 { get; set; }
        float Stockqty2 { get; set; }
        string Sworkorder { get; set; }
        string Um1 { get; set; }
        string Um2 { get; set; }
        string Whdep { get; set; }
        int Whoper { get; set; }
        string Workorder { get; set; }
    }
}
