/*
 * Holds one process header record for import as an immutable data contract. Every value arrives
 * through the single constructor and is stored in a get-only property, so it cannot change after
 * construction. The operation type goes to the BaseImportDTO constructor. The companion list type
 * groups these records through BaseImportListDTO. Nullable members such as Cstype, Phasecode,
 * IndPriority and the two dates can be null, while CompanyCg18 and IndState always carry a value.
 */
using System;
using System.Runtime.Serialization;
using PELTEVIK.Models.ImportCO;

namespace PELTEVIK.Models.ImportCH
{
    /// <summary>
    /// An empty namespace makes DataContractSerializer write and read these elements with no XML
    /// namespace, so matching depends on the element names alone.
    /// </summary>
    [DataContract(Namespace = "")]
    public class ProcessCHImportDTO : BaseImportDTO
    {
        /// <summary>
        /// DataMember sets no Name here, so each member is serialized under its property name
        /// exactly as spelled.
        /// </summary>
        [DataMember] public decimal CompanyCg18 { get; }
        [DataMember] public string ProcesstypeLob6 { get; }
        [DataMember] public short IndState { get; }
        [DataMember] public string Masterkey { get; }
        [DataMember] public string Description { get; }
        [DataMember] public string Note { get; }
        [DataMember] public short? Cstype { get; }
        [DataMember] public int? Custsupp { get; }
        [DataMember] public string Cstsupdest { get; }
        [DataMember] public string Regnr { get; }
        [DataMember] public string Regnrgen { get; }
        [DataMember] public decimal? Phasecode { get; }
        [DataMember] public string Perskey1 { get; }
        [DataMember] public string Perskey2 { get; }
        [DataMember] public string Perskey3 { get; }
        [DataMember] public string Perskey4 { get; }
        [DataMember] public string Perskey5 { get; }
        [DataMember] public DateTime? Docdate { get; }
        [DataMember] public DateTime? Docdlvdate { get; }
        [DataMember] public string DepartmentwhLo58 { get; }
        [DataMember] public string DepartmentlocLo10 { get; }
        [DataMember] public short? IndPriority { get; }

        /// <summary>
        /// All 23 parameters are required and positional, with operationType last, so callers must
        /// keep this exact order. Values are stored as passed, with no validation and no
        /// zero-to-null conversion.
        /// </summary>
        public ProcessCHImportDTO(
            decimal companyCg18,
            string processtypeLob6,
            short indState,
            string masterkey,
            string description,
            string note,
            short? cstype,
            int? custsupp,
            string cstsupdest,
            string regnr,
            string regnrgen,
            decimal? phasecode,
            string perskey1,
            string perskey2,
            string perskey3,
            string perskey4,
            string perskey5,
            DateTime? docdate,
            DateTime? docdlvdate,
            string departmentwhLo58,
            string departmentlocLo10,
            short? indPriority,
            ImportOperationType operationType) : base(operationType)
        {
            CompanyCg18 = companyCg18;
            ProcesstypeLob6 = processtypeLob6;
            IndState = indState;
            Masterkey = masterkey;
            Description = description;
            Note = note;
            Cstype = cstype;
            Custsupp = custsupp;
            Cstsupdest = cstsupdest;
            Regnr = regnr;
            Regnrgen = regnrgen;
            Phasecode = phasecode;
            Perskey1 = perskey1;
            Perskey2 = perskey2;
            Perskey3 = perskey3;
            Perskey4 = perskey4;
            Perskey5 = perskey5;
            Docdate = docdate;
            Docdlvdate = docdlvdate;
            DepartmentwhLo58 = departmentwhLo58;
            DepartmentlocLo10 = departmentlocLo10;
            IndPriority = indPriority;
        }
    }

    /// <summary>
    /// Adds no members of its own; it only fixes the element type of BaseImportListDTO to
    /// ProcessCHImportDTO under the same empty-namespace contract.
    /// </summary>
    [DataContract(Namespace = "")]
    public class ProcessCHImportListDTO : BaseImportListDTO<ProcessCHImportDTO>
    {
        public ProcessCHImportListDTO() {}
    }
}
