/*
 * Concrete argument for ICWSCaller.SignersAddFES, made of plain auto-properties declared in a
 * different order from ISignersAddFESDTO. Because of ClassInterfaceType.None, COM clients see the
 * members only through that interface, so the order here does not change how they are dispatched.
 */
using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class SignersAddFESDTO : ISignersAddFESDTO
    {
        public string itemId { get; set; }
        public string firstName { get; set; }
        public string lastName { get; set; }
        public string fiscalCode { get; set; }
        public string birthCity { get; set; }
        public string birthCountry { get; set; }
        public string birthDate { get; set; }
        public string sex { get; set; }
        public string cellNumber { get; set; }
        public string email { get; set; }
        public string ownerDescription { get; set; }
        public string ownerTaxId { get; set; }
        public string ownerVatNumber { get; set; }
    }
}
