/*
 * Wraps an array of OperationMaster headers so that a whole batch of operations travels as one COM
 * or data-contract object; Operations is null until it is set.
 */
namespace PELTEVIK.Models.ComInteropDTO
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.Serialization.DataContract(Namespace = "")]
    public class OperationsList : IOperationsList
    {
        [System.Runtime.Serialization.DataMember()]
        public IOperationMaster[] Operations { get; set; }
    }
}
