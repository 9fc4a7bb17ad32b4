using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using SolraDex.AlyCE.LongOperationEngine;
using SolraDex.AlyCE.Shared.Diagnostics;


namespace SolraDex.AlyCE.Services.Managers.Services {
    #region  ZipArchiveService
    /// <summary>
    /// crea un archivio zip temporaneo a partire da una serie di file
    /// </summary>
    public static class ZipArchiveService {
        /// <summary>
        /// Zips each output file into a new temporary .zip file and returns its path. The caller
        /// owns that file and must delete it.
        /// </summary>
        internal static string Create(IList<LongOperationOutput> outputs) {
            if (outputs == null) {
                throw new ArgumentNullException("outputs");
            }
            if (!outputs.Any()) {
                throw new ArgumentException("no output items", "outputs");
            }
            //
            // creo il risultato zip-archive: in pratica cambio l'estensione
            //  del nome ottenuto da 'Path.GetTempFileName()' in 'zip'
            //
            string tempFileName = Path.GetTempFileName();
            string zipTempFileName = Path.ChangeExtension(tempFileName, "zip");
            File.Delete(tempFileName);
            // ZipArchiveMode.Create writes entries sequentially. The archive is only complete once
            // it is disposed, at the end of the using block.
            using (ZipArchive zipArchive = ZipFile.Open(zipTempFileName, ZipArchiveMode.Create)) {
                foreach (LongOperationOutput output in outputs) {
                    //
                    // prendo in esame il path e lo entry name:
                    // questo ultimo mi serve in quanto il path temporaneo di output non 
                    //  può essere lo stesso path della entry del filie fisico su temp
                    //  perchè produrrebbe un errore del tipo "The process cannot access the file xxx because it is being used by another process"
                    //
                    string outputPath = output.OutputPath;
                    string entryName = Path.GetFileName(outputPath);
                    // Entries are stored flat by file name, so two outputs with the same file name
                    // in different folders produce duplicate entry names.
                    zipArchive.CreateEntryFromFile(outputPath, entryName);
                    if (Logger.IsTraceEnabled()) {
                        Logger.Trace("Added '{0}' as entry '{1}'",
                            outputPath, entryName);
                    }
                }
            }
            if (Logger.IsTraceEnabled()) {
                Logger.Trace("Created ZipArchive '{0}'",
                    zipTempFileName);
            }

            return zipTempFileName;
        }
        /// <summary>
        /// Same as the overload above, for plain file paths. Null or empty input throws before any
        /// temporary file is created.
        /// </summary>
        public static string Create(string[] paths) {
            if (paths == null) {
                throw new ArgumentNullException("paths");
            }
            if (!paths.Any()) {
                throw new ArgumentException("no paths items", "paths");
            }
            //
            // creo il risultato zip-archive: in pratica cambio l'estensione
            //  del nome ottenuto da 'Path.GetTempFileName()' in 'zip'
            //
            string tempFileName = Path.GetTempFileName();
            string zipTempFileName = Path.ChangeExtension(tempFileName, "zip");
            File.Delete(tempFileName);
            using (ZipArchive zipArchive = ZipFile.Open(zipTempFileName, ZipArchiveMode.Create)) {
                foreach (string path in paths) {
                    //
                    // prendo in esame il path e lo entry name:
                    // questo ultimo mi serve in quanto il path temporaneo di output non 
                    //  può essere lo stesso path della entry del filie fisico su temp
                    //  perchè produrrebbe un errore del tipo "The process cannot access the file xxx because it is being used by another process"
                    //
                    string entryName = Path.GetFileName(path);
                    zipArchive.CreateEntryFromFile(path, entryName);
                    if (Logger.IsTraceEnabled()) {
                        Logger.Trace("Added '{0}' as entry '{1}'",
                            path, entryName);
                    }
                }
            }
            if (Logger.IsTraceEnabled()) {
                Logger.Trace("Created ZipArchive '{0}'",
                    zipTempFileName);
            }

            return zipTempFileName;
        }
        #endregion

        #region FIELDERS
        private static readonly ILogManager Logger = FrameworkServices.FwLogger;
        #endregion
    }
}
