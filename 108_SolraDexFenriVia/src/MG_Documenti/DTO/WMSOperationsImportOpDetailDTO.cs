/*
 * Defines one detail row of an import operation as a data contract. The list DTO holds masters,
 * and each master holds these rows, so serialization walks list, then master, then detail. No
 * member sets a Name or Order, so each property name is its element name and
 * DataContractSerializer orders the members alphabetically. Renaming a property changes the wire
 * format.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
    [DataContract(Namespace = "")]
    public class WMSOperationsImportOpDetailDTO
    {
        [DataMember]
        public string Bath { get; set; }
        /// <summary>
        /// Quantities come in nullable pairs suffixed 1 and 2, so an absent or nil element
        /// deserializes as null, not 0. For example, a missing Blockqty2 reads as null, while a
        /// sent 0 reads as 0.
        /// </summary>
        [DataMember]
        public Decimal? Blockqty1 { get; set; }
        [DataMember]
        public Decimal? Blockqty2 { get; set; }
        [DataMember]
        public string Container { get; set; }
        [DataMember]
        public Decimal? Contresqty1 { get; set; }
        [DataMember]
        public Decimal? Contresqty2 { get; set; }
        [DataMember]
        public Decimal? Custresqty1 { get; set; }
        [DataMember]
        public Decimal? Custresqty2 { get; set; }
        /// <summary>
        /// Non-nullable, so when the element is missing the value stays 0 and cannot be told apart
        /// from an explicit 0.
        /// </summary>
        [DataMember]
        public Int64 Id { get; set; }
        /// <summary>
        /// Carried as Int16 rather than bool, so any short value passes through unchanged. The same
        /// holds for IsUnloadForTransfer, ReasonSign and LotIndSource.
        /// </summary>
        [DataMember]
        public Int16 IsLoadForTransfer { get; set; }
        [DataMember]
        public Int16 IsUnloadForTransfer { get; set; }
        [DataMember]
        public string Line { get; set; }
        /// <summary>
        /// Unlike the lot dates below, Movdate is not nullable, so a missing element leaves
        /// DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime Movdate { get; set; }
        [DataMember]
        public string Node { get; set; }
        [DataMember]
        public string Note { get; set; }
        [DataMember]
        public string Package { get; set; }
        [DataMember]
        public string Parentcont { get; set; }
        [DataMember]
        public string PartConfig { get; set; }
        [DataMember]
        public string Part { get; set; }
        /// <summary>
        /// Five numbered groups each carry a qty1/qty2 pair, alongside Persfield1 to Persfield5 and
        /// the Persresqty pair.
        /// </summary>
        [DataMember]
        public Decimal? Pers1qty1 { get; set; }
        [DataMember]
        public Decimal? Pers1qty2 { get; set; }
        [DataMember]
        public Decimal? Pers2qty1 { get; set; }
        [DataMember]
        public Decimal? Pers2qty2 { get; set; }
        [DataMember]
        public Decimal? Pers3qty1 { get; set; }
        [DataMember]
        public Decimal? Pers3qty2 { get; set; }
        [DataMember]
        public Decimal? Pers4qty1 { get; set; }
        [DataMember]
        public Decimal? Pers4qty2 { get; set; }
        [DataMember]
        public Decimal? Pers5qty1 { get; set; }
        [DataMember]
        public Decimal? Pers5qty2 { get; set; }
        [DataMember]
        public string Persfield1 { get; set; }
        [DataMember]
        public string Persfield2 { get; set; }
        [DataMember]
        public string Persfield3 { get; set; }
        [DataMember]
        public string Persfield4 { get; set; }
        [DataMember]
        public string Persfield5 { get; set; }
        [DataMember]
        public Decimal? Persresqty1 { get; set; }
        [DataMember]
        public Decimal? Persresqty2 { get; set; }
        [DataMember]
        public Decimal? Phasecode { get; set; }
        [DataMember]
        public string Piece { get; set; }
        [DataMember]
        public Decimal? Pieceheight { get; set; }
        [DataMember]
        public Decimal? Prodresqty1 { get; set; }
        [DataMember]
        public Decimal? Prodresqty2 { get; set; }
        /// <summary>
        /// ProgRow and ProgSubrow are nullable int, matching the types of ProcessRowProg and
        /// ProcessRowProgSubrow at the end of the class.
        /// </summary>
        [DataMember]
        public int? ProgRow { get; set; }
        [DataMember]
        public int? ProgSubrow { get; set; }
        [DataMember]
        public string Project { get; set; }
        [DataMember]
        public Decimal? Qcresqty1 { get; set; }
        [DataMember]
        public Decimal? Qcresqty2 { get; set; }
        [DataMember]
        public string Reason { get; set; }
        [DataMember]
        public Int16 ReasonSign { get; set; }
        [DataMember]
        public string Regnr { get; set; }
        [DataMember]
        public string Regnrgen { get; set; }
        [DataMember]
        public string Season { get; set; }
        [DataMember]
        public string Sproject { get; set; }
        [DataMember]
        public Decimal? Stockqty1 { get; set; }
        [DataMember]
        public Decimal? Stockqty2 { get; set; }
        [DataMember]
        public string Sworkorder { get; set; }
        [DataMember]
        public string Um1 { get; set; }
        [DataMember]
        public string Um2 { get; set; }
        [DataMember]
        public string Whdep { get; set; }
        [DataMember]
        public string Workorder { get; set; }

        [DataMember]
        public string OperatorCode { get; set; }
        [DataMember]
        public string OperatorName { get; set; }
        [DataMember]
        public string OperatorSurname { get; set; }

        /// <summary>
        /// Lot data is flattened onto the row as the lot code, its descriptive strings and its
        /// dates. Every lot date is nullable, so a missing date stays null.
        /// </summary>
        [DataMember]
        public String Lot { get; set; }
        [DataMember]
        public DateTime? LotExpdate { get; set; }
        [DataMember]
        public DateTime? LotMadedate { get; set; }
        [DataMember]
        public DateTime? LotCredate { get; set; }
        [DataMember]
        public DateTime? LotRetestdate { get; set; }
        [DataMember]
        public String LotDescription { get; set; }
        /// <summary>
        /// Non-nullable Guid, so a row without this element keeps the type's default value.
        /// </summary>
        [DataMember]
        public Guid LotGuid { get; set; }
        [DataMember]
        public Int16 LotIndSource { get; set; }
        [DataMember]
        public String LotNote { get; set; }
        [DataMember]
        public String LotSuppLot { get; set; }
        /// <summary>
        /// Sn data is flattened like the lot data, as three strings with the Sn prefix.
        /// </summary>
        [DataMember]
        public String Sn { get; set; }
        [DataMember]
        public String SnDescription { get; set; }
        [DataMember]
        public String SnNote { get; set; }
        /// <summary>
        /// Non-nullable Int64 like Id, so a missing value reads as 0.
        /// </summary>
        [DataMember]
        public Int64 Whoper { get; set; }
        [DataMember]
        public Decimal? Qty1 { get; set; }
        [DataMember]
        public Decimal? Qty2 { get; set; }

        /// <summary>
        /// The process-row fields match the row's own Phasecode, ProgRow, ProgSubrow, Regnr and
        /// Regnrgen in type, but all of them are nullable, including ProcessRow itself.
        /// </summary>
        [DataMember]
        public Int64? ProcessRow { get; set; }
        [DataMember]
        public Int32? ProcessRowProg { get; set; }
        [DataMember]
        public Int32? ProcessRowProgSubrow { get; set; }
        [DataMember]
        public Decimal? ProcessRowPhaseCode { get; set; }
        [DataMember]
        public string ProcessRowRegNr { get; set; }
        [DataMember]
        public string ProcessRowRegNrGen { get; set; }
    }
}
