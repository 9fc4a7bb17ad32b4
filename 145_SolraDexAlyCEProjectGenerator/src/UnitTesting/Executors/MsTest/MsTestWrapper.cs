/*
 * Runs the test executable for one MsTestOption and relays its console output to the output
 * manager. Run deletes any old results file and builds the arguments from the option. It starts a
 * hidden process with redirected standard output and blocks until it exits. Each output line is
 * ranked as a warning, error or info by its text. The manager is kept in a field for the event
 * handler, so one instance should not run two tests at once.
 */
using System;
using System.Diagnostics;
using System.IO;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Executors.MsTest
{
    internal class MsTestWrapper
    {
        private IOutputManager _outputManager;

        public bool Run(MsTestOption option, IOutputManager outputManager, string runExe)
        {
            _outputManager = outputManager;
            try
            {
                var process = new Process
                                  {
                                      StartInfo = CreateSingleProcessStartInfo(option, runExe),
                                  };
                process.StartInfo.CreateNoWindow = true;
                process.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
                process.StartInfo.UseShellExecute = false;
                process.StartInfo.RedirectStandardOutput = true;
                process.OutputDataReceived += PrintToConsole;
                process.Start();
                process.BeginOutputReadLine();
                // The no-timeout WaitForExit also waits for redirected output to drain, so every
                // line reaches PrintToConsole before the handler is removed.
                process.WaitForExit();
                process.OutputDataReceived -= PrintToConsole;

                // Returns true whenever the process ran, whatever its exit code; test failures
                // show only in the output and the results file.
                return true;
            }
            catch (System.ComponentModel.Win32Exception ex)
            {
                // A Win32Exception here comes from starting the process, for example a missing
                // executable; it is logged as an error and then rethrown.
                outputManager.Inform(ex.Message, PriorityLevel.Error);
                throw;
            }
        }

        private void PrintToConsole(object sender, DataReceivedEventArgs e)
        {
            // A null Data marks the end of the output stream and is ignored.
            if (e.Data != null)
            {
                // "Failed " is tested first, so a line containing both "Failed " and "Error " is
                // logged as a warning.
                if(e.Data.Contains("Failed "))
                    _outputManager.Inform(e.Data, PriorityLevel.Warning);
                else if (e.Data.Contains("Error "))
                    _outputManager.Inform(e.Data, PriorityLevel.Error);
                else
                    _outputManager.Inform(e.Data, PriorityLevel.Info);
            }
        }

        private static ProcessStartInfo CreateSingleProcessStartInfo(MsTestOption option, string runExe)
        {
            // Any existing file at the results path is deleted before the run; a null or missing
            // path just skips the delete.
            if (File.Exists(option.ResultsFile)) File.Delete(option.ResultsFile);
            return new ProcessStartInfo
            {
                FileName = runExe,
                Arguments = ObjectStringFormatter.FormatOption(option)
            };
        }
    }
}
