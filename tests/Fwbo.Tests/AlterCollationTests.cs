using System.Collections.Generic;
using System.Data.SqlClient;
using AlterCollation;
using Xunit;

namespace Fwbo.Tests
{
    public class AlterCollationTests
    {
        // SQL Server cannot run here: the steps run on a connection that is not open, so each command fails.
        private static SqlConnection Closed() => new SqlConnection("Data Source=127.0.0.1,1;Initial Catalog=master;Connect Timeout=3");

        private class Recorder : IScriptExecuteCallback
        {
            public int CancelAt = int.MaxValue;
            public readonly List<string> Events = new List<string>();
            public void ExecutionStarting(ScriptStepCollection steps) => Events.Add("start " + steps.Count);
            public bool Progress(ScriptStep step, int stepNo, int stepCount)
            {
                Events.Add("progress " + stepNo + "/" + stepCount);
                return stepNo < CancelAt;
            }
            public void StepExecuted(ScriptStep step) => Events.Add("done " + step.RunState);
        }

        [Fact]
        public void StartBuildsTheScriptAndStopsWhenSingleUserFails()
        {
            ScriptStepCollection steps = Program.BuildSteps("MODELLO", "Latin1_General_CI_AS");
            Assert.Equal(new[] { "ALTER DATABASE [MODELLO] SET SINGLE_USER WITH ROLLBACK IMMEDIATE", "ALTER DATABASE [MODELLO] COLLATE Latin1_General_CI_AS", "ALTER DATABASE [MODELLO] SET MULTI_USER" },
                         new[] { steps[0].CommandText, steps[1].CommandText, steps[2].CommandText });
            Assert.True(steps[0].isSETSINGLEUSER);

            var callback = new Recorder();
            Assert.Equal(-1, steps.Execute(Closed(), callback));
            Assert.Equal(new[] { "start 3", "progress 1/3", "done Failed" }, callback.Events);
            Assert.Equal(ScriptRunState.NotRun, steps[1].RunState);
            Assert.NotNull(steps[0].ErrorMessage);
        }

        [Fact]
        public void OtherFailedStepsDoNotStopTheRunAndEmptyStepsAreSkipped()
        {
            var steps = new ScriptStepCollection();
            steps.Add(new ScriptStep("a", "UPDATE T SET X = 1"));
            steps.Add(new ScriptStep("empty", ""));
            steps.Add(new ScriptStep("b", "UPDATE T SET X = 2"));
            var callback = new Recorder();
            Assert.Equal(0, steps.Execute(Closed(), callback));
            Assert.Equal(new[] { "start 3", "progress 1/3", "done Failed", "progress 3/3", "done Failed" }, callback.Events);
            Assert.Equal(ScriptRunState.NotRun, steps[1].RunState);
        }

        [Fact]
        public void CancelStopsBeforeTheNextStep()
        {
            ScriptStepCollection steps = Program.BuildSteps("a]b", "Latin1_General_BIN");
            Assert.StartsWith("ALTER DATABASE [a]]b]", steps[1].CommandText);
            var callback = new Recorder { CancelAt = 1 };
            Assert.Equal(0, steps.Execute(Closed(), callback));
            Assert.Equal(new[] { "start 3", "progress 1/3" }, callback.Events);
            Assert.All(new[] { steps[0], steps[1], steps[2] }, s => Assert.Equal(ScriptRunState.NotRun, s.RunState));
        }

        [Fact]
        public void StartWithAnUnreachableServerEndsWithAnError()
        {
            Assert.Equal(1, Program.Main(new[] { "Data Source=127.0.0.1,1;Initial Catalog=master;User ID=sa;Password=x;Connect Timeout=3", "MODELLO", "Latin1_General_CI_AS" }));
            Assert.Equal(2, Program.Main(new[] { "only one" }));
        }
    }
}
