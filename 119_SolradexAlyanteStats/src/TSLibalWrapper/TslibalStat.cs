using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using Solradex.Alyante.Stats.Utils;


namespace Solradex.Alyante.Stats.TSLibalWrapper
{
    /// <summary>
    /// Classe per richiamare metodi esposti dalla libreria TSLIBAL32.DLL per l'invio delle statistiche.
    /// </summary>
    public class TslibalStat : IDisposable
    {

        /// <summary>
        /// La libreria per inviare le statistiche.
        /// </summary>
        private UnmanagedLibrary TSLIBAL32;

        #region DLL imports function

        /// <summary>
        /// Metodo per inviare le statistiche (ANSI).
        /// </summary>        
        /// <param name="uuid">UUID di identificazione della postazione.</param>      
        /// <param name="dataMessage">Messaggio statistiche da inviare.</param>      
        /// <param name="responseLength">Ritorna la lungghezza del messaggio di risposta.</param>
        /// <param name="exceptionMsgErr">Stringa che ritorna gli eventuali errori di esecuzione del metodo.</param>
        /// <returns>Ritorna il codice di ritorno generato dall'esecuzione del metodo.</returns>
        [DllImport("TSLIBAL32", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int sendStatA([In()] string uuid, [In()] string dataMessage, ref int responseLength, StringBuilder exceptionMsgErr);

        /// <summary>
        /// Metodo per inviare le statistiche (UNICODE).        
        /// </summary>        
        /// <param name="uuid">UUID di identificazione della postazione.</param>      
        /// <param name="dataMessage">Messaggio statistiche da inviare.</param>      
        /// <param name="responseLength">Ritorna la lungghezza del messaggio di risposta.</param>
        /// <param name="exceptionMsgErr">Stringa che ritorna gli eventuali errori di esecuzione del metodo.</param>
        /// <returns>Ritorna il codice di ritorno generato dall'esecuzione del metodo.</returns>
        [DllImport("TSLIBAL32", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern int sendStatU([In()] string uuid, [In()] string dataMessage, ref int responseLength, StringBuilder exceptionMsgErr);

        /// <summary>
        /// Ritorna il messaggio di response. Può essere invocato al 
        /// ritorno della chiamata a sendStatA quando si vuole recuperare il response
        /// direttamente dalla stessa DLL come mezzo di trasferimento dati al posto degli "out".
        /// </summary>
        /// <param name="responseMessage">Buffer che riceve il messaggio di response.</param>
        [DllImport("TSLIBAL32", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern void getResponseA(StringBuilder responseMessage);

        /// <summary>
        /// Ritorna il messaggio di response. Può essere invocato al 
        /// ritorno della chiamata a sendStatU quando si vuole recuperare il response
        /// direttamente dalla stessa DLL come mezzo di trasferimento dati al posto degli "out".
        /// </summary>
        /// <param name="responseMessage">Buffer che riceve il messaggio di response.</param>
        [DllImport("TSLIBAL32", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern void getResponseU(StringBuilder responseMessage);

        /// <summary>
        /// Ritorna il messaggio da inviare in differita (ritorna il messaggio di sending).
        /// </summary>
        /// <param name="deferredMessage">Il messaggio da inviare in differita.</param>
        /// <returns>Ritorna la lunghezza del messaggio.</returns>
        [DllImport("TSLIBAL32", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int getDeferredSendingMessageA(StringBuilder deferredMessage);
        /// <summary>
        /// Ritorna il messaggio da inviare in differita (ritorna il messaggio di sending).
        /// </summary>
        /// <param name="deferredMessage">Il messaggio da inviare in differita.</param>
        /// <returns>Ritorna la lunghezza del messaggio.</returns>
        [DllImport("TSLIBAL32", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern int getDeferredSendingMessageU(StringBuilder deferredMessage);


        /// <summary>
        /// Invia il messaggio all'API in modalità deferred. Una volta ripresa la connettività da parte dell'API, 
        /// il TSSender invierà il messaggio in attesa(response).
        /// </summary>
        /// <param name="messageResponse">Il messaggio dell'response dell'API.</param>
        /// <param name="exceptionMsgErr">Stringa che ritorna gli eventuali errori di esecuzione del metodo.</param>
        /// <returns>Ritorna il codice di ritorno generato dall'esecuzione del metodo.</returns>
        [DllImport("TSLIBAL32", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int getDeferredResponseA([In()] string messageResponse, [Out()] StringBuilder exceptionMsgErr);
        /// <summary>
        /// Invia il messaggio all'API in modalità deferred. Una volta ripresa la connettività da parte dell'API, 
        /// il TSSender invierà il messaggio in attesa(response).
        /// </summary>
        /// <param name="messageResponse">Il messaggio dell'response dell'API.</param>
        /// <param name="exceptionMsgErr">Stringa che ritorna gli eventuali errori di esecuzione del metodo.</param>
        /// <returns>Ritorna il codice di ritorno generato dall'esecuzione del metodo.</returns>
        [DllImport("TSLIBAL32", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern int getDeferredResponseU([In()] string messageResponse, [Out()] StringBuilder exceptionMsgErr);


        #endregion DLL imports function

        /// <summary>
        /// Costruttore della classe per aprire la libreria TSLIBAL32.DLL, error level 99.
        /// </summary>
        public TslibalStat()
        {
            // The path is built from the application's base directory, so TSLIBAL32.DLL is looked
            // up beside the executable whatever the current working directory is.
            try
            {
                TSLIBAL32 = new UnmanagedLibrary(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TSLIBAL32.DLL"));
            }
            catch (Exception ex)
            {
                // Any load failure surfaces as one exception type at construction, before any send
                // is attempted; the inner exception keeps the actual cause.
                throw new ApplicationException("Errore in caricamento della libreria TSLIBAL32.DLL. Libreria non trovata.", ex);
            }
        }

        /// <summary>
        /// Metodo per l'invio delle statistiche alla libreria TSLIBAL32utilizzando.
        /// </summary>
        /// <param name="uuid">Stringa di Univoca identificazione postazione.</param>
        /// <param name="dataMessage">Stringa del messaggio statistiche da inviare.</param>
        /// <param name="responseData">Ritorna la stringa della risposta da parte della libreria all'invio delle statistiche.</param>
        /// <param name="error">Stringa che ritorna l'eventuale errore di elaborazione del metodo.</param>
        public int SendStatA(string uuid, string dataMessage, out string responseData, out string error)
        {
            // Impostiamo il codice di ritorno sconosciuto.
            int retCode = -190;

            // Buffer eventuali messaggi di errori.
            StringBuilder exceptionMsgErr = new StringBuilder(1024);

            // Allocazione zone di dati.
            int responseLength = 0;

            // Out parameters must be assigned before a normal return; responseData is overwritten
            // only once the response has been read.
            error = null;
            responseData = null;
            // Both native calls sit inside the try, so a marshalling or entry-point failure is
            // rethrown as ApplicationException carrying retCode.
            try
            {
                // Esegui il metodo dalla libreria TSLIBAL32.
                retCode = sendStatA(uuid, dataMessage, ref responseLength, exceptionMsgErr);

                // Allochiamo il buffer per ottenere il messaggio di response.
                StringBuilder sbMessageRespone = new StringBuilder(responseLength);
                // The order is required: responseLength is only known once sendStatA returns, and
                // the response is read back from the library after that call.
                getResponseA(sbMessageRespone);

                // Ritorna la stringa di response.
                responseData = sbMessageRespone.ToString();

                // The native return code is passed through unchanged, and the caller decides what
                // counts as success.
                return retCode;
            }
            catch (Exception ex)
            {
                // retCode is still -190 when sendStatA itself threw; any other value means the
                // send returned and the failure came afterwards.
                throw new ApplicationException("Errore in esecuzione metodo SendStat() della libreria TSLIBAL32.DLL. Codice di errore: " + retCode, ex);
            }
        }

        /// <summary>
        /// Metodo per l'invio delle statistiche alla libreria TSLIBAL32utilizzando.
        /// </summary>
        /// <param name="uuid">Stringa di Univoca identificazione postazione.</param>
        /// <param name="dataMessage">Stringa del messaggio statistiche da inviare.</param>
        /// <param name="responseData">Ritorna la stringa della risposta da parte della libreria all'invio delle statistiche.</param>
        /// <param name="error">Stringa che ritorna l'eventuale errore di elaborazione del metodo.</param>
        public int SendStatU(string uuid, string dataMessage, out string responseData, out string error)
        {
            // Impostiamo il codice di ritorno sconosciuto.
            int retCode = -190;

            // Buffer eventuali messaggi di errori.
            StringBuilder exceptionMsgErr = new StringBuilder(1024);

            // Allocazione zone di dati.
            int responseLength = 0;

            // Out parameters must be assigned before a normal return.
            error = null;
            responseData = null;
            // This is the same sequence as SendStatA, but it uses the Unicode entry points, so
            // strings are marshalled as UTF-16 rather than in the ANSI code page.
            try
            {
                // Esegui il metodo dalla libreria TSLIBAL32.
                retCode = sendStatU(uuid, dataMessage, ref responseLength, exceptionMsgErr);

                // Allochiamo il buffer per ottenere il messaggio di response.
                StringBuilder sbMessageRespone = new StringBuilder(responseLength);
                // This must follow sendStatU, which reports the length used to size the buffer.
                getResponseU(sbMessageRespone);

                // Ritorna la stringa di response.
                responseData = sbMessageRespone.ToString();

                return retCode;
            }
            catch (Exception ex)
            {
                // A value of -190 here again means sendStatU never returned.
                throw new ApplicationException("Errore in esecuzione metodo SendStat() della libreria TSLIBAL32.DLL. Codice di errore: " + retCode, ex);
            }
        }


        // Implement IDisposable.
        public void Dispose()
        {
            // Releases the library now instead of waiting for finalization.
            Dispose(true);
            // The library is already released, so the finalizer does not need to run.
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// The disposing flag is not consulted, so the native library is released on both the
        /// explicit and the finalizer path.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            // The null check, together with clearing the field below, makes repeated Dispose calls
            // a no-op.
            if (TSLIBAL32 != null)
            {
                TSLIBAL32.Dispose();
                // Clearing the field stops a later call, including the finalizer, from disposing
                // the library twice.
                TSLIBAL32 = null;
            }
        }

        /// <summary>
        /// This only matters when Dispose was never called; it still frees the native library.
        /// </summary>
        ~TslibalStat()
        {
            Dispose(false);
        }
    }
}
