using System.Runtime.InteropServices;

namespace QUAVEREL
{
    /// <summary>
    /// Dichiarazione pubblica dei membri della classe <see cref="CAttachment"/>.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ICAttachment
    {
        /// <summary>
        /// Mirrors the Allegati elements of the invoice.
        /// </summary>
        string NomeAttachment { get; set; }
        string FormatoAttachment { get; set; }
        string Attachment { get; set; } 
    }

}
