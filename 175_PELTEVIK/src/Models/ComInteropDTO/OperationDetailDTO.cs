/*
 * Data contract for one movement detail row as it arrives in a serialized operations list.
 * OperationsListDTO.ToOperationsList copies each instance into an OperationDetail: nullable
 * decimals become floats or ints, nullable counts become zero, dates become yyyy-MM-dd strings and
 * the Guid becomes text. Value-typed members without a question mark are not null when the input
 * omits them; they keep their type's default.
 */
using System;

namespace PELTEVIK.Models.ComInteropDTO
{
    /// <summary>
    /// The empty namespace means serialized elements carry no XML namespace. Because no Order is
    /// set, DataContractSerializer expects members in alphabetical order of name, not in
    /// declaration order, so Id comes before IsLoadForTransfer.
    /// </summary>
    [System.Runtime.Serialization.DataContract(Namespace = "")]
    public class OperationDetailDTO
    {
        [System.Runtime.Serialization.DataMember]
        public string Bath { get; set; }
        /// <summary>
        /// Like every decimal? quantity in this class, null becomes 0f during conversion, and a
        /// float keeps only about seven significant digits, so 16777217 arrives as 16777216.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public decimal? Blockqty1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Blockqty2 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Container { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Contresqty1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Contresqty2 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Custresqty1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Custresqty2 { get; set; }
        /// <summary>
        /// Copied unchanged as a short. If the input omits it, it stays 0, the same as an explicit
        /// 0.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public short IsLoadForTransfer { get; set; }
        [System.Runtime.Serialization.DataMember]
        public short IsUnloadForTransfer { get; set; }
        /// <summary>
        /// Narrowed from long to int by a plain cast in ToOperationsList, so the value must fit in
        /// int to arrive unchanged.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public long Id { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Line { get; set; }
        /// <summary>
        /// Non-nullable, so it always produces a formatted date. If the input omits it, DateTime's
        /// minimum value is formatted instead of an empty string.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public DateTime Movdate { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Node { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Note { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Package { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Parentcont { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string PartConfig { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Part { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Pers1qty1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Pers1qty2 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Pers2qty1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Pers2qty2 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Pers3qty1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Pers3qty2 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Pers4qty1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Pers4qty2 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Pers5qty1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Pers5qty2 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Persfield1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Persfield2 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Persfield3 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Persfield4 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Persfield5 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Persresqty1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Persresqty2 { get; set; }
        /// <summary>
        /// Although declared decimal?, it becomes an int. The fraction is dropped toward zero, so
        /// 10.7 gives 10, null gives 0, and values beyond int range throw OverflowException.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public decimal? Phasecode { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Piece { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Pieceheight { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Prodresqty1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Prodresqty2 { get; set; }
        /// <summary>
        /// A null row number becomes 0 through ??, so after conversion a missing row and row 0
        /// cannot be told apart.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public int? ProgRow { get; set; }
        [System.Runtime.Serialization.DataMember]
        public int? ProgSubrow { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Project { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Qcresqty1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Qcresqty2 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Qty1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Qty2 { get; set; }

        /// <summary>
        /// Strings in this class are copied as they are, nulls included. The header converter
        /// replaces null strings with empty ones, but detail strings are not replaced.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public string Reason { get; set; }
        [System.Runtime.Serialization.DataMember]
        public short ReasonSign { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Regnr { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Regnrgen { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Season { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Sproject { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Stockqty1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public decimal? Stockqty2 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Sworkorder { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Um1 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Um2 { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Whdep { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Workorder { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string OperatorCode { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string OperatorName { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string OperatorSurname { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Lot { get; set; }
        /// <summary>
        /// Each nullable lot date becomes yyyy-MM-dd text through NullableDateTimeToString, or an
        /// empty string when null. Only the calendar date survives, so any time of day is lost.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public DateTime? LotExpdate { get; set; }
        [System.Runtime.Serialization.DataMember]
        public DateTime? LotMadedate { get; set; }
        [System.Runtime.Serialization.DataMember]
        public DateTime? LotCredate { get; set; }
        [System.Runtime.Serialization.DataMember]
        public DateTime? LotRetestdate { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string LotDescription { get; set; }
        /// <summary>
        /// Non-nullable Guid, written out by Guid.ToString() in its default 36-character hyphenated
        /// form.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public Guid LotGuid { get; set; }
        [System.Runtime.Serialization.DataMember]
        public short LotIndSource { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string LotNote { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string LotSuppLot { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Sn { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string SnDescription { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string SnNote { get; set; }
        /// <summary>
        /// Narrowed from long to int by a cast, with the same int-range precondition as Id.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public long Whoper { get; set; }
        /// <summary>
        /// Converted with NullableLongToInt, so null becomes 0 and the value must fit in int.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public long? ProcessRow { get; set; }
        [System.Runtime.Serialization.DataMember]
        public int? ProcessRowProg { get; set; }
        [System.Runtime.Serialization.DataMember]
        public int? ProcessRowProgSubrow { get; set; }
        /// <summary>
        /// Truncated to int in the same way as Phasecode, so 4.9 gives 4 and null gives 0.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public decimal? ProcessRowPhaseCode { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string ProcessRowRegNr { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string ProcessRowRegNrGen { get; set; }
    }
}
