/*
 * Holds one process record for an import as twenty values plus the operation type, which goes last
 * to the base constructor. No parameter has a default, so every caller passes all twenty-one
 * arguments. Callers use null for the nullable codes, numbers and dates they lack. Each value is
 * copied once into a read-only property.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;

namespace SolraDex.LogisticaNext.Services.LO_HandlingData.DTO.DTO.Custom.Import
{
    [DataContract(Namespace = "")]
    public class ProcessCHImportDTO : BaseImportDTO
    {
        [DataMember] public decimal CompanyCg18 { get; }
        [DataMember] public string ProcesstypeLob6 { get; }
        [DataMember] public Int16 IndState { get; }
        [DataMember] public string Masterkey { get; }
        [DataMember] public string Description { get; }
        [DataMember] public string Note { get; }
        /// <summary>
        /// Cstype and Custsupp are nullable here, unlike in CustSuppCHImportDTO, so a process
        /// record can be built with neither code. In that case null is stored.
        /// </summary>
        [DataMember] public Int16? Cstype { get; }
        [DataMember] public int? Custsupp { get; }
        [DataMember] public string Cstsupdest { get; }
        [DataMember] public string Regnr { get; }
        [DataMember] public string Regnrgen { get; }
        /// <summary>
        /// Phasecode is a nullable decimal, so a missing phase stays null rather than becoming 0.
        /// </summary>
        [DataMember] public decimal? Phasecode { get; }
        [DataMember] public string Perskey1 { get; }
        [DataMember] public string Perskey2 { get; }
        [DataMember] public string Perskey3 { get; }
        [DataMember] public string Perskey4 { get; }
        [DataMember] public string Perskey5 { get; }
        /// <summary>
        /// Both dates are copied as given, with no time zone or date-only conversion.
        /// </summary>
        [DataMember] public DateTime? Docdate { get; }
        [DataMember] public DateTime? Docdlvdate { get; }
        [DataMember] public Int16? IndPriority { get; }

        /// <summary>
        /// indState is declared as short while the property is Int16. These are the same type, so
        /// the assignment involves no conversion.
        /// </summary>
        public ProcessCHImportDTO(
            decimal companyCg18,
            string processtypeLob6,
            short indState,
            string masterkey,
            string description,
            string note,
            Int16? cstype,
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
            Int16? indPriority,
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
            IndPriority = indPriority;
        }


    }
}
