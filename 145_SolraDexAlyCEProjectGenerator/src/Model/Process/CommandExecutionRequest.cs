/*
 * Describes a program to run: its path, arguments, working directory, a description, the exit
 * codes counted as success and whether it needs administrator rights. Shorter constructors chain
 * down and leave the missing values null with an empty exit-code list, which
 * CommandExecutionResult treats as accepting any exit code.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Model.Process
{
    public class CommandExecutionRequest
    {
        public CommandExecutionRequest(string program, string arguments) : this(program, arguments, null)
        {
        }

        public CommandExecutionRequest(string program, string arguments,string workingDirectory) : this(program, arguments,workingDirectory, null)
        {}

        public CommandExecutionRequest(string program, string arguments, string workingDirectory, string description)
        {
            Program = program;
            Arguments = arguments;
            WorkingDirectory = workingDirectory;
            Description = description;
            ValidExitCodes = new List<int>();
        }

        public CommandExecutionRequest(string program, string arguments,string workingDirectory, string description, IEnumerable<int> validExitCodes, bool requireAdministrator)
        {
            Program = program;
            Arguments = arguments;
            WorkingDirectory = workingDirectory;
            Description = description;
            // The codes are copied into a new list, so later changes to the caller's sequence have
            // no effect; a null sequence makes the List constructor throw.
            ValidExitCodes = new List<int>(validExitCodes);
            RequireAdministrator = requireAdministrator;
        }

        [Resolve]
        public string Program { get; private set; }
        
        /// <summary>
        /// The setter is internal, so code in this assembly can rewrite the arguments after
        /// construction, unlike Program and WorkingDirectory.
        /// </summary>
        [Resolve]
        public string Arguments { get; internal set; }

        [Resolve]
        public string WorkingDirectory { get; private set; }

        public string Description { get; private set; }

        public bool RequireAdministrator { get; private set; }

        public ICollection<int> ValidExitCodes { get; private set; }
    }

    [AttributeUsage(AttributeTargets.Property)]
    public sealed class ResolveAttribute : Attribute
    {}
}
