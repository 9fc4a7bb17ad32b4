/*
 * Holds one destination record for an import. It is keyed by a company value, a type code, an int
 * code and a destination string, and the operation type goes to the base class. Only those four
 * values and the operation type are required. The nine text fields after them default to null and
 * are stored exactly as given, with no trimming or checks, in read-only properties.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;

namespace SolraDex.LogisticaNext.Services.LO_HandlingData.DTO.DTO.Custom.Import
{
    [DataContract(Namespace = "")]
    public class CustSuppDestCHImportDTO : BaseImportDTO
    {
        [DataMember] public decimal CompanyCg18 { get; }
        [DataMember] public Int16 Cstype { get; }
        [DataMember] public int Custsupp { get; }
        /// <summary>
        /// Destination is the last required argument, and every text property below it is optional.
        /// </summary>
        [DataMember] public string Destination { get; }
        [DataMember] public string Busname { get; }
        [DataMember] public string Address { get; }
        [DataMember] public string Postalcode { get; }
        [DataMember] public string City { get; }
        [DataMember] public string Prov { get; }
        [DataMember] public string Phone { get; }
        [DataMember] public string Mobile { get; }
        [DataMember] public string Mail { get; }
        [DataMember] public string Note { get; }

        /// <summary>
        /// The optional strings are filled left to right when passed by position. For example, two
        /// extra strings set busname and address, and city stays null. A caller who wants to set
        /// only mail or note has to use named arguments.
        /// </summary>
        public CustSuppDestCHImportDTO(
            ImportOperationType operationType,
            decimal companyCg18,
            Int16 cstype,
            int custsupp,
            string destination,
            string busname = null,
            string address = null,
            string postalcode = null,
            string city = null,
            string prov = null,
            string phone = null,
            string mobile = null,
            string mail = null,
            string note = null) : base(operationType)
        {
            CompanyCg18 = companyCg18;
            Cstype = cstype;
            Custsupp = custsupp;
            Destination = destination;
            Busname = busname;
            Address = address;
            Postalcode = postalcode;
            City = city;
            Prov = prov;
            Phone = phone;
            Mobile = mobile;
            Mail = mail;
            Note = note;
        }
    }
}
