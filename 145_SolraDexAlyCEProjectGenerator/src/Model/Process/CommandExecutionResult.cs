/*
 * Records the outcome of running one CommandExecutionRequest: it copies the request's program,
 * arguments, description and accepted exit codes, then holds the output, error text, exception and
 * exit code set by the caller. Success combines the three failure signals, and ToString turns the
 * record into a one-line success note or a multi-line failure report.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace SolraDex.AlyCE.ProjectGenerator.Model.Process
{
    public class CommandExecutionResult
    {
        public CommandExecutionResult(CommandExecutionRequest request)
        {
             Program = request.Program;
             Arguments = request.Arguments;
             Description = request.Description;
             // A copy, so edits to the request's list after this point do not change which codes
             // are accepted.
             ValidExitCodes = new List<int>(request.ValidExitCodes);
        }

        public string Program
        {
            get;
            set;
        }

        public string Arguments
        {
            get;
            set;
        }

        public string Output
        {
            get;
            set;
        }

        public string Error
        {
            get;
            set;
        }

        public string Description
        {
            get;
            set;
        }

        public Exception SystemException
        {
            get;
            set;
        }

        public int ExitCode
        {
            get;
            set;
        }

        public ICollection<int> ValidExitCodes
        {
            get;
            private set;
        }

        internal bool Success
        {
            get
            {
                // Any text on the error stream counts as failure even when the exit code is
                // accepted.
                return string.IsNullOrEmpty(this.Error) && this.SystemException == null && this.VerifyExitCode;
            }
        }

        public override string ToString()
        {
            StringBuilder buffer = new StringBuilder();
            if (Success)
            {
                buffer.AppendFormat("Execution of {0} completed successfully", Description ?? Program);
            }
            else
            {
                buffer.AppendFormat("Execution of {0} with arguments : '{1}' completed with errors", Program, Arguments);
                buffer.AppendLine();
                if(!VerifyExitCode)
                {
                    // Reached only with a non-empty list, since an empty one always passes
                    // VerifyExitCode; a single code takes the other branch. Example: codes 0 and 1
                    // with exit code 2 print "expected exit code was one of following : 0 - 1",
                    // then "The exit code of the current command was 2".
                    if (ValidExitCodes.Count > 1)
                    {
                        buffer.AppendFormat("expected exit code was one of following : {0}", string.Join(" - ", ValidExitCodes));
                    }
                    else
                    {
                        buffer.AppendFormat("expected exit code was : {0}", ValidExitCodes.First());
                    }

                    buffer.AppendLine();
                    buffer.AppendFormat("The exit code of the current command was {0}", ExitCode);
                }


                if (!string.IsNullOrEmpty(this.Output))
                {
                    // Trailing carriage returns and line feeds are stripped from the output before
                    // printing.
                    buffer.AppendFormat("STDOUT: {0}", Output.TrimEnd(Environment.NewLine.ToArray()));
                    buffer.AppendLine();
                }
                if (!string.IsNullOrEmpty(this.Error))
                {
                    buffer.AppendFormat("STDERR: {0}", this.Error);
                }
                if (this.SystemException != null)
                    buffer.AppendFormat("Exception Data : {0}", this.SystemException);
        }
            return buffer.ToString();
        }

        private bool VerifyExitCode
        {
            get
            {
                // An empty list accepts every exit code; otherwise the exit code must be one of
                // its entries.
                return !ValidExitCodes.Any() || ValidExitCodes.Contains(ExitCode);
            }
        }
    }
}
