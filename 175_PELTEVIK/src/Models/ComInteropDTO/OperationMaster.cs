/*
 * Holds the header of one operation together with its detail records, as a COM-visible property
 * bag that data-contract serialization can write. OperationsList collects these, and each one
 * keeps its own OperationDetail items in Details.
 */
namespace PELTEVIK.Models.ComInteropDTO
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.Serialization.DataContract(Namespace = "")]
    public class OperationMaster : IOperationMaster
    {
        [System.Runtime.Serialization.DataMember()]
        public int Cstype { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public int Custsupp { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public int Company { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Whopertype { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public int ProcessId { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string ProcessMasterkey { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string ProcessType { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public int StepProgrDet { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public int Erpclos { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public int IndEv { get; set; }
        /// <summary>
        /// Refdate and Regdate are strings, so no date format is checked here.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public string Refdate { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public int Refdocnr { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Regdate { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string Refnote { get; set; }
        /// <summary>
        /// Details is typed as an array of the IOperationDetail interface rather than of the class.
        /// It starts as null, so a reader has to handle null before iterating, and an operation
        /// with no details can arrive either as null or as a zero-length array.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public IOperationDetail[] Details { get; set; }
         
    }
}
