// Missing start of the collation tool (its window is not in the code base): builds the collation
// script for the database named on the command line and runs it step by step, printing the progress;
// Ctrl+C cancels before the next step. The run is written to the framework log (CLSFW_LOG).
using System;
using System.Data.SqlClient;

namespace AlterCollation
{
    public class Program
    {
        /// <summary>
        /// The script that changes the default collation of Database: single-user mode (the run stops when
        /// it fails), the new collation, back to multi-user mode.
        /// </summary>
        public static ScriptStepCollection BuildSteps(string database, string collation)
        {
            string db = "[" + database.Replace("]", "]]") + "]";
            var steps = new ScriptStepCollection();
            steps.Add(new ScriptStep("Database in single-user mode", "ALTER DATABASE " + db + " SET SINGLE_USER WITH ROLLBACK IMMEDIATE"));
            steps.Add(new ScriptStep("Database collation " + collation, "ALTER DATABASE " + db + " COLLATE " + collation));
            steps.Add(new ScriptStep("Database in multi-user mode", "ALTER DATABASE " + db + " SET MULTI_USER"));
            return steps;
        }

        public static int Main(string[] args)
        {
            if (args.Length < 3)
            {
                Console.Error.WriteLine("usage: AlterCollation.exe <connection string> <database> <collation>");
                return 2;
            }
            var steps = BuildSteps(args[1], args[2]);
            var callback = new ConsoleCallback();
            Console.CancelKeyPress += (s, e) => { e.Cancel = true; callback.Cancelled = true; };

            var log = new CLSFW_LOG();
            log.Initialize(0, 0, 0, "AlterCollation", true, args[0]);
            log.LogStart();
            callback.Log = log;
            try
            {
                using (var connection = new SqlConnection(args[0]))
                {
                    connection.Open();
                    int result = steps.Execute(connection, callback);
                    Console.WriteLine(result == 0 ? (callback.Cancelled ? "Cancelled." : "Done.") : "Stopped: the database could not be put in single-user mode.");
                    return result == 0 ? 0 : 1;
                }
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine("Error: " + ex.Message);
                log.LogWrite(CLSFW_LOG.LogMessageType.TYPE_ERROR, ex.Message, true, true);
                return 1;
            }
            finally
            {
                log.LogEnd();
                log.Terminate();
            }
        }

        private class ConsoleCallback : IScriptExecuteCallback
        {
            public volatile bool Cancelled;
            public CLSFW_LOG Log;

            public void ExecutionStarting(ScriptStepCollection steps)
            {
                Console.WriteLine("Running " + steps.Count + " steps.");
            }

            public bool Progress(ScriptStep step, int stepNo, int stepCount)
            {
                if (Cancelled) return false;
                Console.WriteLine("[" + stepNo + "/" + stepCount + "] " + step.Description);
                return true;
            }

            public void StepExecuted(ScriptStep step)
            {
                if (step.RunState == ScriptRunState.Failed)
                {
                    Console.WriteLine("    failed: " + step.ErrorMessage);
                    Log.LogWrite(CLSFW_LOG.LogMessageType.TYPE_ERROR, step.Description + ": " + step.ErrorMessage, true, true);
                }
            }
        }
    }
}
