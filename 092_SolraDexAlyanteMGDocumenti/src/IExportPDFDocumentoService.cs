using SolraDex.AlyCE.Biz;
using System;
using System.IO;

namespace SolraDex.Alyante.MG_Documenti
{

    /// <summary>
    /// Metodo per esportare un documento MG in formato PDF indipendentemente dallessere in inserimento (nuovo doc, interrogazione da menu e doppio click da liste).
    /// </summary>
    /// <remarks>
    /// Nessun tipo di messaggio viene emesso.
    /// </remarks>
    [CLSCompliant(false)]
    public interface IExportPDFDocumentoService : IServiceActivation,
        IDisposable
    {
        void Initialize();
        /// <summary>
        /// Writes the document out as PDF and returns the file in the out value; no message is
        /// shown, so callers must check the bool result.
        /// </summary>
        bool Execute(ExportPDFDocumentoParams @params, out FileInfo file);
    }
}
