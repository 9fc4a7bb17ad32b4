/*
 * Collects the files an operation produced and serves them to callers. AutoAcquireOutputs accepts
 * only PDF configurations. It scans each configured output directory for top-level *.pdf files,
 * records each file as an output on the operation, and then persists the operation once through
 * Repository. The read side loads an operation's outputs by id and returns the raw bytes of a
 * given output file.
 */
using System;
using System.Collections.Generic;
using System.IO;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.LongOperationEngine
{
    public class OutputManager
    {
        #region Private Constants and Variables
        private static readonly object Lock = new object();
        private static readonly ILogManager Logger = FrameworkServices.Logger;
        #endregion

        #region Construction and Destruction
        private static OutputManager _current;

        public static OutputManager Current
        {
            get
            {
                if (_current == null)
                {
                    lock (Lock)
                    {
                        if (_current == null)
                        {
                            _current = new OutputManager();
                        }
                    }
                }

                return _current;
            }
        }

        private OutputManager()
        {
        }
        #endregion

        /// <summary>
        /// workPayLoad is passed by ref because Publish may replace it with the instance the
        /// repository returns, which the caller then sees. A failure is logged and rethrown, and
        /// outputs added before it are not persisted by this call.
        /// </summary>
        internal void AutoAcquireOutputs(ref LongOperation workPayLoad)
        {
            try
            {
                // The first code version supports only automated PDF output
                // ReportFormat.PDF only supported

                var outputConfig = workPayLoad.OutputConfig;
                if (outputConfig.ReportFormat != ReportFormat.PDF)
                {
                    throw new NotSupportedException(string.Format("ReportFormat not supported: {0}", outputConfig.ReportFormat));
                }

                // Processing each folder path (a Biz could have several)
                foreach (var outputPath in outputConfig.OutputPaths)
                {
                    // Example: paths A and B, each holding two .pdf files, add four outputs in
                    // path order before the single Publish.
                    AutoAcquireOutputsFromPath(workPayLoad, outputPath, "pdf");
                }

                Repository.Current.Publish(ref workPayLoad);
            }
            catch (Exception ex)
            {
                Logger.Error("AutoAcquireOutputs exception", ex);
                throw;
            }
        }

        private static void AutoAcquireOutputsFromPath(LongOperation workPayLoad, string outputPath, string outputType)
        {
            try
            {
                // GetAttributes throws if the path does not exist, so a missing folder fails
                // before the directory test; a path that names a file fails with
                // NotSupportedException.
                var attributes = File.GetAttributes(outputPath);
                if (!attributes.HasFlag(FileAttributes.Directory))
                {
                    throw new NotSupportedException("outputPath configuration error: directory expected");
                }

                var searchPattern = string.Format("*.{0}", outputType);
                var directoryInfo = new DirectoryInfo(outputPath);
                // TopDirectoryOnly: files in subfolders are not collected.
                var filesInfo = directoryInfo.GetFiles(searchPattern, SearchOption.TopDirectoryOnly);

                foreach (var fileInfo in filesInfo)
                {
                    AppendOutput(workPayLoad, outputType, fileInfo);
                }
            }
            catch (Exception ex)
            {
                Logger.Error("AutoAcquireOutputsFromPath exception", ex);
                throw;
            }
        }

        private static void AppendOutput(LongOperation operation, string outputType, FileSystemInfo fileInfo)
        {
            try
            {
                var outputPath = fileInfo.FullName;
                operation.AddOutput(outputType, outputPath, false);

                if (Logger.IsInfoEnabled()) Logger.Info("Output '{0}' added to operation '{1}'", outputPath, operation.Id);
            }
            catch (Exception ex)
            {
                Logger.Error("AppendOutput exception", ex);
                throw;
            }
        }

        public IList<LongOperationOutput> GetOperationOutput(LongOperationId operationId)
        {
            // An unknown id gives an empty array rather than null; otherwise the operation's own
            // Outputs list is returned.
            var operation = Repository.Current.Read(operationId);
            if (operation == null)
                return new LongOperationOutput[] { };
            return operation.Outputs;
        }

        public byte[] GetOutputFileData(LongOperationOutput longOperationOutput)
        {
            return File.ReadAllBytes(longOperationOutput.OutputPath);
        }
    }
}
