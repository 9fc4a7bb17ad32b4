/*
 * Carries one process detail row for import as an immutable data contract on BaseImportDTO. The
 * constructor takes the operation type, the master key, the company, ProgRow, the two warehouse
 * and part fields and Qty1 as required arguments. Every other field is an optional parameter
 * defaulting to null, so callers can use named arguments for just the fields they have. Each value
 * is copied unchanged into a get-only property. ProcessDetailCHImportListDTO groups these rows
 * through BaseImportListDTO.
 */
using System;
using System.Runtime.Serialization;
using PELTEVIK.Models.ImportCO;

namespace PELTEVIK.Models.ImportCH
{
    /// <summary>
    /// With an empty data contract namespace, the serialized element names must match the property
    /// names exactly and carry no XML namespace.
    /// </summary>
    [DataContract(Namespace = "")]
    public class ProcessDetailCHImportDTO : BaseImportDTO
    {
        [DataMember] public string ProcessMasterkeyLob4 { get; }
        [DataMember] public decimal CompanyCg18 { get; }
        [DataMember] public short? Cstype { get; }
        [DataMember] public int? Custsupp { get; }
        [DataMember] public string Cstsupdest { get; }
        /// <summary>
        /// WhdepLo58 is filled from a required constructor argument and is a separate member from
        /// DepartmentwhLo58 further down, which is optional and defaults to null.
        /// </summary>
        [DataMember] public string WhdepLo58 { get; }
        [DataMember] public string PartLo66 { get; }
        [DataMember] public string PartconfigLo87 { get; }
        [DataMember] public string LotLo4g { get; }
        [DataMember] public string Um1 { get; }
        /// <summary>
        /// Qty1 is a non-nullable decimal that must be passed, while Qty2 stays null unless qty2 is
        /// supplied; zero and negative values are stored as given.
        /// </summary>
        [DataMember] public decimal Qty1 { get; }
        [DataMember] public string Um2 { get; }
        [DataMember] public decimal? Qty2 { get; }
        [DataMember] public string Note { get; }
        [DataMember] public string Regnr { get; }
        /// <summary>
        /// ProgRow is a required int and so is never null; ProgSubrow is optional and is null
        /// whenever the caller leaves it out.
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
        [DataMember] public decimal? Pieceheight { get; }
        [DataMember] public string Persfield1 { get; }
        [DataMember] public string Persfield2 { get; }
        [DataMember] public string Persfield3 { get; }
        [DataMember] public string Persfield4 { get; }
        [DataMember] public string Persfield5 { get; }
        /// <summary>
        /// Both dates default to null, and no check relates Docdate to Docdlvdate.
        /// </summary>
        [DataMember] public DateTime? Docdate { get; }
        [DataMember] public DateTime? Docdlvdate { get; }
        [DataMember] public string DepartmentwhLo58 { get; }
        [DataMember] public string DepartmentlocLo10 { get; }

        /// <summary>
        /// operationType is the first parameter here but the last in ProcessCHImportDTO, so
        /// positional calls written for one type do not carry over to the other. All parameters
        /// after qty1 have default values, which is why the required ones come first.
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
            short? cstype = null,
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
            DateTime? docdlvdate = null,
            string departmentwhLo58 = null,
            string departmentlocLo10 = null) : base(operationType)
        {
            // Assignment follows the property order rather than the parameter order. Each value is
            // stored as passed, so an omitted optional argument leaves its property null.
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
            DepartmentwhLo58 = departmentwhLo58;
            DepartmentlocLo10 = departmentlocLo10;
        }
    }

    /// <summary>
    /// Adds no members; it only binds BaseImportListDTO to ProcessDetailCHImportDTO under the
    /// empty-namespace contract.
    /// </summary>
    [DataContract(Namespace = "")]
    public class ProcessDetailCHImportListDTO : BaseImportListDTO<ProcessDetailCHImportDTO>
    {
        public ProcessDetailCHImportListDTO() {}
    }
}
