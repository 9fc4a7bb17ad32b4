using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    /// <summary>
    /// Document owner sent with an upload (missing class, written from IOwner).
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class Owner : IOwner
    {
        public string firstName { get; set; }
        public string lastName { get; set; }
        public string companyName { get; set; }
        public string vat { get; set; }
        public string fiscalCode { get; set; }
        public string kind { get; set; }
    }
}
