using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    /// <summary>
    /// One signer certificate found by SignersSearch (missing class, written from ISignersSearchResultItem).
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class SignersSearchResultItem : ISignersSearchResultItem
    {
        public string Nome { get; set; }
        public string Cognome { get; set; }
        public string CodiceFiscale { get; set; }
        public string Sesso { get; set; }
        public string Cellulare { get; set; }
        public string EMail { get; set; }
        public string RagioneSocialeAzienda { get; set; }
        public string SignatureType { get; set; }
    }
}
