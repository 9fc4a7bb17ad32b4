using System;

namespace SolraDex.AlyCE.Shared.IO
{
    /// <summary>
    /// Each member's explanation is the comment on the following line, not the preceding one.
    /// ErrorXML matches WriteState.Error.
    /// </summary>
    public enum XmlWriteState
    {
        Attribute = 3,
        // Indica che uno dei metodi Write...Attribute è stato chiamato.
        Closed = 5,
        // Indica che il metodo del writer Close è stato chiamato.
        Content = 4,
        // Indica che il metodo del writer WriteString è stato chiamato.
        // Indica che uno dei metodi Write...Element è stato chiamato  
        Element = 2,
        // ed è diventato quindi possibile scrivere gli attributi.
        ErrorXML = 6,
        //vedi XmlTextWriter.Error
        Prolog = 1,
        // Indica che il metodo del writer WriteStartDocument è stato chiamato.
        Start = 0
        // Indica la fase iniziale, prima di quando uno dei metodi Write
        // sia stato chiamato
    }
}
