/*
 * Holds one process detail row for an import as thirty-seven values plus the operation type, which
 * goes to the base class. The constructor takes eight required arguments first: the operation
 * type, masterkey, company value, row number, three codes and Qty1. Thirty optional arguments
 * follow, all defaulting to null. Each value is copied once into a read-only property, and nothing
 * is validated.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;

namespace SolraDex.LogisticaNext.Services.LO_HandlingData.DTO.DTO.Custom.Import
{
    /// <summary>
    /// No DataMember sets an Order, so DataContractSerializer writes these members alphabetically
    /// by name, not in declaration order.
    /// </summary>
    [DataContract(Namespace = "")]
    public class ProcessDetailCHImportDTO : BaseImportDTO
    {
        [DataMember] public string ProcessMasterkeyLob4 { get; }
        [DataMember] public decimal CompanyCg18 { get; }
        [DataMember] public Int16? Cstype { get; }
        [DataMember] public int? Custsupp { get; }
        [DataMember] public string Cstsupdest { get; }
        [DataMember] public string WhdepLo58 { get; }
        [DataMember] public string PartLo66 { get; }
        [DataMember] public string PartconfigLo87 { get; }
        [DataMember] public string LotLo4g { get; }
        [DataMember] public string Um1 { get; }
        /// <summary>
        /// Qty1 is required and non-nullable, so a zero quantity is stored as 0. Qty2 is optional
        /// and stays null when omitted.
        /// </summary>
        [DataMember] public decimal Qty1 { get; }
        [DataMember] public string Um2 { get; }
        [DataMember] public decimal? Qty2 { get; }
        [DataMember] public string Note { get; }
        [DataMember] public string Regnr { get; }
        /// <summary>
        /// ProgRow is a required int. ProgSubrow is nullable, so a row with no sub-row keeps null
        /// rather than 0.
        /// </summary>
        [DataMember] public int ProgRow { get; }
        [DataMember] public int? ProgSubrow { get; }
        [DataMember] public string Regnrgen { get; }
        [DataMember] public decimal? Phasecode { get; }
        [DataMember] public string Sn { get; }
        [DataMember] public string Project { get; }
        [DataMember] public string Sproject { get; }
        [DataMember] public string Node { get; }
        [DataMember] public string Workorder { get; }
        [DataMember] public string Sworkorder { get; }
        [DataMember] public string Season { get; }
        [DataMember] public string Line { get; }
        [DataMember] public string Bath { get; }
        [DataMember] public string Piece { get; }
        /// <summary>
        /// Pieceheight is a nullable decimal and stays null when not given.
        /// </summary>
        [DataMember] public decimal? Pieceheight { get; }
        [DataMember] public string Persfield1 { get; }
        [DataMember] public string Persfield2 { get; }
        [DataMember] public string Persfield3 { get; }
        [DataMember] public string Persfield4 { get; }
        [DataMember] public string Persfield5 { get; }
        [DataMember] public DateTime? Docdate { get; }
        [DataMember] public DateTime? Docdlvdate { get; }
        
        /// <summary>
        /// Required parameters must come before optional ones in C#. For example, a call with only
        /// the first eight arguments leaves all thirty optional properties null. Positional
        /// arguments after qty1 fill lotLo4g, um1, um2 and qty2 in that order, so callers reach
        /// later fields by name.
        /// </summary>
        public ProcessDetailCHImportDTO(
            ImportOperationType operationType,
            string processMasterkeyLob4,
            decimal companyCg18,
            int progRow,
            string whdepLo58,
            string partLo66, 
            string partconfigLo87,
            decimal qty1,
            string lotLo4g = null, 
            string um1 = null,
            string um2 = null,
            decimal? qty2 = null,
            Int16? cstype = null,
            int? custsupp = null,
            string cstsupdest = null,
            string note = null,
            string regnr = null,            
            int? progSubrow = null,
            string regnrgen = null,
            decimal? phasecode = null,
            string sn = null,
            string project = null,
            string sproject = null,
            string node = null,
            string workorder = null,
            string sworkorder = null,
            string season = null,
            string line = null,
            string bath = null,
            string piece = null,
            decimal? pieceheight = null,
            string persfield1 = null,
            string persfield2 = null,
            string persfield3 = null,
            string persfield4 = null,
            string persfield5 = null,
            DateTime? docdate = null,
            DateTime? docdlvdate = null
            ) : base(operationType)
        {
            // Assignments follow property order, not parameter order. The properties have no
            // setters, so a new property keeps its default (null or 0) unless it is also assigned
            // here.
            ProcessMasterkeyLob4 = processMasterkeyLob4;
            CompanyCg18 = companyCg18;
            Cstype = cstype;
            Custsupp = custsupp;
            Cstsupdest = cstsupdest;
            WhdepLo58 = whdepLo58;
            PartLo66 = partLo66;
            PartconfigLo87 = partconfigLo87;
            LotLo4g = lotLo4g;
            Um1 = um1;
            Qty1 = qty1;
            Um2 = um2;
            Qty2 = qty2;
            Note = note;
            Regnr = regnr;
            ProgRow = progRow;
            ProgSubrow = progSubrow;
            Regnrgen = regnrgen;
            Phasecode = phasecode;
            Sn = sn;
            Project = project;
            Sproject = sproject;
            Node = node;
            Workorder = workorder;
            Sworkorder = sworkorder;
            Season = season;
            Line = line;
            Bath = bath;
            Piece = piece;
            Pieceheight = pieceheight;
            Persfield1 = persfield1;
            Persfield2 = persfield2;
            Persfield3 = persfield3;
            Persfield4 = persfield4;
            Persfield5 = persfield5;
            Docdate = docdate;
            Docdlvdate = docdlvdate;

        }

    }
}
