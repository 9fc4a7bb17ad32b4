namespace SolraDex.AlyCE.ProjectGenerator.Services
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Linq;

    using Config;

    using Utils;

    /// <summary>
    /// Use it to resolve variables
    /// </summary>
    public static class GenerationVariableResolver
    {
        #region Fields

        /// <summary>
        /// Set once the environment and configuration have been loaded; Clear does not reset it, so
        /// a cleared set is never reloaded.
        /// </summary>
        private static bool _isFullInitialized;

        /// <summary>
        /// Equality comes from VariableComparer, so "duplicate" and the removal in Override mean
        /// whatever that comparer treats as equal.
        /// </summary>
        private static readonly HashSet<GenerationVariable> KnownVariables = new HashSet<GenerationVariable>(GenerationVariable.VariableComparer);

        #endregion

        #region Public methods

        /// <summary>
        /// Register a variable
        /// </summary>
        /// <param name="variable">Variable to register</param>
        public static void Register(GenerationVariable variable)
        {
            Check.NotNull(variable, null);

            // HashSet.Add returns false for an equal entry, so a second registration throws
            // instead of replacing the value.
            if (!KnownVariables.Add(variable))
                throw new ArgumentException("Cannot register duplicate variable " + variable.Name, "variable");
        }


        /// <summary>
        /// Resolve a variable by name
        /// </summary>
        /// <param name="variableName">Variable Name</param>
        /// <returns>Some Variable</returns>
        public static GenerationVariable Resolve(string variableName)
        {
            // The set is loaded lazily on the first lookup; variables registered before that stay,
            // and loaded entries that compare equal to them are skipped by Add.
            if (!_isFullInitialized)
                InitializeKnownVariables();

            // The match ignores case, and SingleOrDefault throws if more than one entry matches,
            // which can happen when the comparer is case-sensitive.
            var variable = KnownVariables.SingleOrDefault(v => variableName.Equals(v.Name, StringComparison.OrdinalIgnoreCase));

            if (variable == null)
                throw new ArgumentException("No defined variable found with name " + variableName, "variableName");

            return variable;
        }

        /// <summary>
        /// Override a variable with specified variable information
        /// </summary>
        /// <param name="variable">Variable to register</param>
        public static void Override(GenerationVariable variable)
        {
            // Register alone would throw for a known variable, so an existing entry is removed
            // first and the new value then takes its place.
            if (!IsRegistered(variable))
            {
                Register(variable);
            }
            else
            {
                // we cannot add my own variable or re-register it with another value without this.
                Remove(variable);
                Register(variable);
            }
        }

        #endregion

        #region Private methods

        private static bool IsRegistered(GenerationVariable variable)
        {
            Check.NotNull(variable, null);

            return KnownVariables.Contains(variable);
        }

        private static bool Remove(GenerationVariable variable)
        {
            Check.NotNull(variable, null);

            return KnownVariables.Remove(variable);
        }

        private static void InitializeKnownVariables()
        {
            // Load from environment variables
            foreach (DictionaryEntry pair in Environment.GetEnvironmentVariables().Cast<DictionaryEntry>())
                KnownVariables.Add(new GenerationVariable((string)pair.Key, (string)pair.Value));

            // Load from config
            if (ApplicationOptions.CommandsSection.Variables != null)
            {
                foreach (EnvironmentVariable envVar in ApplicationOptions.CommandsSection.Variables)
                {
                    // Add ignores a duplicate, so an environment variable wins over a
                    // configuration entry that compares equal to it.
                    KnownVariables.Add(new GenerationVariable(envVar.Name, envVar.Value));
                }
            }

            _isFullInitialized = true;
        }

        /// <summary>
        /// Remove all registered variables
        /// </summary>
        public static void Clear()
        {
            KnownVariables.Clear();
        }

        #endregion
    }
}
