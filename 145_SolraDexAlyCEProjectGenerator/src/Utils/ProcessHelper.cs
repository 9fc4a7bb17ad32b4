/*
 * Runs an external program to completion and gathers its exit code, output and error text into a
 * CommandExecutionResult. Requests needing administrator rights start through the shell with the
 * runas verb, which rules out stream redirection, so their Output and Error come back empty.
 * Otherwise both streams are read asynchronously into string builders while the call waits for the
 * process to exit.
 */
using System;
using System.Diagnostics;
using System.Text;
using SolraDex.AlyCE.ProjectGenerator.Model.Process;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    public static class ProcessHelper
    {
        public static CommandExecutionResult Execute(CommandExecutionRequest executionRequest)
        {
            using (var pProcess = new Process())
            {
                var executionResult = new CommandExecutionResult(executionRequest);
                var stdOutput = new StringBuilder();
                var stdError = new StringBuilder();

                pProcess.StartInfo.FileName = executionRequest.Program;

                if (!string.IsNullOrEmpty(executionRequest.Arguments))
                    pProcess.StartInfo.Arguments = executionRequest.Arguments;

                if (!string.IsNullOrEmpty(executionRequest.WorkingDirectory))
                    pProcess.StartInfo.WorkingDirectory = executionRequest.WorkingDirectory;

                if (executionRequest.RequireAdministrator)
                {
                    pProcess.StartInfo.Verb = "runas";
                    pProcess.StartInfo.UseShellExecute = true;
                }
                else
                {
                    pProcess.StartInfo.UseShellExecute = false;
                    pProcess.StartInfo.RedirectStandardError = true;
                    pProcess.StartInfo.RedirectStandardOutput = true;
                    pProcess.OutputDataReceived += (s, e) => stdOutput.AppendLine(e.Data);
                    pProcess.ErrorDataReceived += (s, e) => stdError.AppendLine(e.Data);
                }

                pProcess.StartInfo.CreateNoWindow = true;
                pProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;

                // A failure to start or wait is stored in SystemException instead of being thrown;
                // ExitCode is then left unset and whatever text was captured is still returned.
                try
                {
                    pProcess.Start();

                    if (!executionRequest.RequireAdministrator)
                    {
                        // Asynchronous reads may begin only after Start, and only when the streams
                        // were redirected.
                        pProcess.BeginOutputReadLine();
                        pProcess.BeginErrorReadLine();
                    }

                    pProcess.WaitForExit();

                    executionResult.ExitCode = pProcess.ExitCode;
                }
                catch (Exception e)
                {
                    executionResult.SystemException = e;
                }

                // Leading line breaks are removed; the end of the text is left unchanged.
                executionResult.Error = stdError.ToString().TrimStart('\n', '\r');
                executionResult.Output = stdOutput.ToString().TrimStart('\n', '\r');
                return executionResult;
            }
        }
    }
}
