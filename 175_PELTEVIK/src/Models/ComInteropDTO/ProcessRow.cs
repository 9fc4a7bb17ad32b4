/*
 * Describes one row of a process as a COM-visible, data-contract property bag. ProcessBody gathers
 * these rows and maps each to an import entry, where the float quantities become decimals and a
 * negative PhaseCode becomes null.
 */
namespace PELTEVIK.Models.ComInteropDTO
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.Serialization.DataContract(Namespace = "")]
    public class ProcessRow : IProcessRow
    {
        /// <summary>
        /// ProcessMasterKey and Company are read from each row when ProcessBody builds the entries,
        /// so every row has to be filled with them itself.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public string ProcessMasterKey { get ; set; }
        [System.Runtime.Serialization.DataMember()]
        public int Company { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public int Row { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string Masterpart { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string Part { get; set; }

        /// <summary>
        /// Renaming Wharehouse, or any member here, changes the serialized element name, because
        /// DataMember takes the property name.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public string Wharehouse { get; set; }

        /// <summary>
        /// Quantities are floats, so a value like 123456789 has already become 123456792 before
        /// ProcessBody casts it to decimal.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public float Quantity1 { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public float Quantity2 { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string UM1 { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string UM2 { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string Lot { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public int SubRow { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string SerNum { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string Project { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string SubProject { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string Node { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string Workorder { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string Sworkorder { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string DepartmentwhLo58 { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string DepartmentlocLo10 { get; set; }

        /// <summary>
        /// Defaults to 0, which ProcessBody sends as phase 0; a negative value such as -1 makes it
        /// send no phase.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public int PhaseCode { get; set; }
    }
}
