/*
 * Wraps a COM component that exports a document as a PDF file. Initialize creates the COM object
 * under a fresh GUID key and assigns it the session's connection string. Execute needs that
 * object: it sets the firm code, a GUID file name, the temp folder, the PDF format and the report
 * title, asks for an export of the given registration number, then reports whether the expected
 * file exists. Dispose clears two COM properties and releases the object by the same key, once
 * only.
 */
namespace SolraDex.Alyante.Biz.MG_Documenti {
    using System;
    using System.IO;

    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Interop;
    using SolraDex.Alyante.MG_Documenti;

    using LogManager = SolraDex.AlyCE.Shared.Diagnostics.ILogManager;

    public class ExportPDFDocumentoService : IExportPDFDocumentoService, IServiceActivation, IDisposable {

        #region Private Members

        private const string ProgId = "MGUO_STDOCUMENTI.CLSMG_STDOCUMENTI";

        private static readonly LogManager Logger = SolraDex.AlyCE.Services.FrameworkServices.Logger;

        /// <summary>
        /// Key of this instance's COM object in the session wrapper; Dispose uses it to find and
        /// release the object again.
        /// </summary>
        private string _dictionaryKey;
        private object _comObj;
        private bool _disposed;

        #endregion

        #region IServiceActivation Members

        public void Initialize() {

            // A new GUID on each call keeps keys distinct between service instances.
            _dictionaryKey = Guid.NewGuid().ToString();

            IComWrapper comWrapper = ComUtility.TakeComWrapper(SolraDex.AlyCE.Services.FrameworkServices.Session);

            // The two trailing names are the COM properties that Dispose later sets to Nothing.
            _comObj = comWrapper.CreateComObject(ProgId, _dictionaryKey, "ActiveInterface", "ADOConnection");

            // assign the ConnectionString
            comWrapper.AssignSessionProperty(_dictionaryKey, "ConnectionString", "ADOConnectionString");
        }

        #endregion

        #region IExportPDFDocumentoService Members

        /// <summary>
        /// Executes the service
        /// </summary>
        /// <param name="params">The params.</param>
        /// <param name="file">The file.</param>
        /// <exception cref="System.ArgumentNullException">@params</exception>
        /// <exception cref="System.InvalidOperationException">ComObject null: Initialize should be called first</exception>
        public bool Execute(ExportPDFDocumentoParams @params, out FileInfo file) {

            if (@params == null) {
                throw new ArgumentNullException("params");
            }

            // Calling Execute before Initialize fails here rather than inside the COM call.
            if (_comObj == null) {
                throw new InvalidOperationException("ComObject null: Initialize should be called first");
            }

            if (Logger.IsDebugEnabled()) {
                Logger.Debug("ExportPDFDocumentoService: Params='{0}'", @params);
            }

            // A GUID name keeps each export's file distinct within the shared temp folder.
            string fileName = Guid.NewGuid().ToString();
            string folder = Path.GetTempPath();

            var obj = COMWrapper.Wrap<CLSMG_STDOCUMENTI>(_comObj);

            // The wrapper is disposed when the block ends, before the output file is checked.
            using (obj) {

                obj.CodiceDitta = @params.Ditta;
                obj.NomeFileDaGenerare = fileName;
                obj.PercorsoFileDaGenerare = folder;
                obj.FormatoEsportazioneStampa = tsTipoEsportazione.tsFileAcrobat;
                obj.Diretta_TitoloStampa = @params.ReportName;
                obj.EsportaDocumento(@params.Numreg);
            }

            // The component gets name and folder without an extension, so ".pdf" is added here,
            // e.g. the temp folder plus "<guid>.pdf".
            string filePath = Path.Combine(folder, string.Format("{0}.pdf", fileName));
            file = new FileInfo(filePath);

            // The result rests only on the file existing; file is assigned even when this is
            // false.
            bool exist = file.Exists;

            if (exist) {
                if (Logger.IsDebugEnabled()) {
                    Logger.Debug("ExportPDFDocumentoService: file '{0}' generated", filePath);
                }
            }
            else if (Logger.IsWarnEnabled()) {
                Logger.Warn("ExportPDFDocumentoService: expected file '{0}' NOT generated ", filePath);
            }

            return exist;
        }

        #endregion

        #region IDisposable Members

        public void Dispose() {

            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing) {

            // Repeated calls return here, so the COM object is released at most once.
            if (_disposed) {
                return;
            }

            // Only an explicit Dispose call reaches the COM cleanup; with disposing false nothing
            // is released.
            if (disposing) {
                // dispose managed state (managed objects).
                IComWrapper comWrapper = ComUtility.TakeComWrapper(SolraDex.AlyCE.Services.FrameworkServices.Session);

                comWrapper.SetNothingInComObject(_dictionaryKey, "ActiveInterface");
                comWrapper.SetNothingInComObject(_dictionaryKey, "ADOConnection");

                comWrapper.ReleaseComObject(_dictionaryKey);
            }

            // The flag is set on both paths.
            _disposed = true;
        }

        #endregion
    }
}
