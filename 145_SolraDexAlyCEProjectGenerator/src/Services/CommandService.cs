/*
 * Selects the shell commands configured for an execution context whose run condition fits whether
 * generation had errors, and runs them through ProcessHelper. Before each run, every string
 * property of the request marked with ResolveAttribute has its %Name% placeholders replaced with
 * values from GenerationVariableResolver.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.Process;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Services
{
    public static class CommandService
    {
        public static bool ExistCommandsForExecutionContext(this ExecutionContext current, bool generationHasErrors)
        {
            return ApplicationOptions.CommandsSection.ShellCommands.Any(c => c.ExecutionContext == current && ShouldRun(c, generationHasErrors));
        }

        /// <summary>
        /// Always runs in every case, NoError only without errors, and OnlyIfError only with
        /// errors. Any other value throws, which also stops the filtering in both public methods.
        /// </summary>
        static bool ShouldRun(ShellCommand command, bool generationHasErrors)
        {
            switch (command.RunCondition)
            {
                case CommandRunCondition.Always:
                    return true;
                case CommandRunCondition.NoError:
                    return !generationHasErrors;
                case CommandRunCondition.OnlyIfError:
                    return generationHasErrors;
                default:
                    throw new System.ArgumentOutOfRangeException(string.Format("Invalid CommandRunCondition '{0}'", command.RunCondition));
            }
        }

        /// <summary>
        /// Like ExistCommandsForExecutionContext, this method filters by RunCondition.
        /// Commands run lazily, one per enumeration step, so nothing runs unless the caller
        /// iterates.
        /// </summary>
        public static IEnumerable<CommandExecutionResult> ExecuteCommandsForExecutionContext(this ExecutionContext current, bool generationHasErrors)
        {
            foreach (var cmd in ApplicationOptions.CommandsSection.ShellCommands.Where(c => c.ExecutionContext == current && ShouldRun(c, generationHasErrors)))
            {
                // The valid exit codes are passed into the request, and ParseRequest resolves the
                // request in place before ProcessHelper receives it.
                var cmdRequest = new CommandExecutionRequest(cmd.Program, cmd.Parameters, cmd.WorkingDirectory, cmd.Description,
                    cmd.ValidExitCodes.Select(e => e.ExitCode), cmd.RequireAdministrator);

                ParseRequest(cmdRequest);
                yield return ProcessHelper.Execute(cmdRequest);
            }
        }

        /// <summary>
        /// Finds the properties carrying ResolveAttribute by reflection and casts each value to
        /// string, so only string properties may carry that attribute. Values that are null or
        /// contain no '%' are left unchanged.
        /// </summary>
        internal static void ParseRequest(CommandExecutionRequest request)
        {
            var resolveProperties = request.GetType().GetProperties().Where(p => p.CustomAttributes.Any(a => a.AttributeType == typeof(ResolveAttribute)));

            foreach (var propertyInfo in resolveProperties)
            {
                var value = (string)propertyInfo.GetValue(request);
                if (value == null || value.IndexOf('%') < 0)
                    continue;
                var escaped = Escape(value);
                propertyInfo.SetValue(request, escaped);
            }
        }

        /// <summary>
        /// Each %Name% match is resolved, and every occurrence of it is replaced: "%OutDir%\bin",
        /// with OutDir resolving to "C:\out", gives "C:\out\bin". Names must be made of word
        /// characters, so "%my-var%" is not matched.
        /// </summary>
        private static string Escape(string value)
        {
            const string VariableName = "VariableName";
            foreach (Match m in FindEnvironmentVariable.Matches(value))
            {
                if (m.Success)
                {
                    Group g = m.Groups[VariableName];
                    var envVarName = g.Value;
                    GenerationVariable envVarValue = GenerationVariableResolver.Resolve(envVarName);

                    value = value.Replace(string.Format("%{0}%", envVarName), envVarValue.Value);
                }
            }
            return value;
        }

        static readonly Regex FindEnvironmentVariable = new Regex("%(?<VariableName>\\w+)%", RegexOptions.Compiled);
    }
}
