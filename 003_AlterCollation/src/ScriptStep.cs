// Missing own code of the collation tool, written from its caller ScriptStepCollection.Execute: one
// T-SQL command of the collation script, its run state, and the callback that follows the run.
using System;
using System.Data.SqlClient;

namespace AlterCollation
{
    public enum ScriptRunState
    {
        NotRun = 0,
        Running = 1,
        Succeeded = 2,
        Failed = 3
    }

    /// <summary>Follows a run of ScriptStepCollection.Execute.</summary>
    public interface IScriptExecuteCallback
    {
        /// <summary>Called once, before the first step.</summary>
        void ExecutionStarting(ScriptStepCollection steps);

        /// <summary>Called before each step that has a command; false cancels the rest of the run.</summary>
        bool Progress(ScriptStep step, int stepNo, int stepCount);

        /// <summary>Called after each executed step, with RunState (and ErrorMessage) set.</summary>
        void StepExecuted(ScriptStep step);
    }

    public class ScriptStep
    {
        public ScriptStep(string description, string commandText)
        {
            Description = description;
            CommandText = commandText;
            RunState = ScriptRunState.NotRun;
        }

        public string Description { get; }

        public string CommandText { get; }

        public ScriptRunState RunState { get; private set; }

        public string ErrorMessage { get; private set; }

        /// <summary>The step that puts the database in single-user mode: the run cannot go on without it.</summary>
        public bool isSETSINGLEUSER
        {
            get { return CommandText != null && CommandText.IndexOf("SET SINGLE_USER", StringComparison.OrdinalIgnoreCase) >= 0; }
        }

        /// <summary>Runs the command on the connection (no time limit); a failure is kept in RunState and ErrorMessage.</summary>
        public void Execute(SqlConnection connection, IScriptExecuteCallback callback)
        {
            RunState = ScriptRunState.Running;
            ErrorMessage = null;
            try
            {
                using (var command = new SqlCommand(CommandText, connection) { CommandTimeout = 0 })
                    command.ExecuteNonQuery();
                RunState = ScriptRunState.Succeeded;
            }
            catch (Exception ex)
            {
                RunState = ScriptRunState.Failed;
                ErrorMessage = ex.Message;
            }
            callback.StepExecuted(this);
        }

        public override string ToString()
        {
            return Description;
        }
    }
}
