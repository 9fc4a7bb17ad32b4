/*
 * A COM-visible serial-number tag record that is also a data contract. Because
 * ClassInterfaceType.None is set, COM clients reach it only through ITagDetailSN and not through a
 * generated class interface. ToImportListDTO wraps the record's fields into a one-entry
 * TagDetailCOImportListDTO marked as a Write operation.
 */
using System;
using VO = PELTEVIK;
using TSA = PELTEVIK;
using System.Runtime.InteropServices;
using PELTEVIK.Models.ImportCO;
using System.Runtime.Serialization;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using PELTEVIK.ExtensionMethods;

namespace PELTEVIK.Models.ComInteropDTO
{
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [DataContract(Namespace = "")]
    public class TagDetailSN : ITagDetailSN
    {
        [DataMember]
        public int company_Cg18 { get; set; }
        [DataMember]
        public string typeCode { get; set; }
        [DataMember]
        public string code { get; set; }
        [DataMember]
        public string description { get; set; }
        [DataMember]
        public string partLo66 { get; set; }
        [DataMember]
        public string configLo87 { get; set; }
        [DataMember]
        public string lotLo4g { get; set; }
        [DataMember]
        public string refCode { get; set; }
        [DataMember]
        public string note { get; set; }

        /// <summary>
        /// Each call builds a new list with exactly one entry, taken from the current property
        /// values. The values are passed to the TagDetailCOImportDTO constructor by position, with
        /// ImportOperationType.Write placed after description, so the argument order must match
        /// that constructor.
        /// </summary>
        public TagDetailCOImportListDTO ToImportListDTO(Int16 headerState)
        {
            TagDetailCOImportListDTO importDTO = new TagDetailCOImportListDTO();
            importDTO.ImportList.Add(new TagDetailCOImportDTO(company_Cg18, typeCode, code, description, ImportOperationType.Write, partLo66, configLo87, lotLo4g, refCode, note));
            return importDTO;
        }
    }
}
