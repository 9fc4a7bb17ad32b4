/*
 * Dual COM interface for one row of signer search results. It has eight read-write string
 * properties and no behaviour, so any of them may be null.
 */
using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ISignersSearchResultItem
    {
        string Nome { get; set; }
        string Cognome { get; set; }
        string CodiceFiscale { get; set; }
        string Sesso { get; set; }
        string Cellulare { get; set; }
        string EMail { get; set; }
        string RagioneSocialeAzienda { get; set; }
        string SignatureType { get; set; }
    }
}
