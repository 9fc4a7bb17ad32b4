/*
 * Exception for an error status that carries an action, which the code catching it can invoke
 * through Restore.
 */
using System;

namespace SolraDex.AlyCE.Presentation
{
    public class ErrorStatusException : Exception
    {
        public Action RestoreFunction { get; set; }

        /// <summary>
        /// The reason is placed after the fixed "Status is Error:" prefix in Message.
        /// </summary>
        protected ErrorStatusException(string reason, Action restoreFunction)
            : base(string.Format("Status is Error: {0}", reason))
        {
            InitializeRestoreFunction(restoreFunction);
        }

        public static ErrorStatusException Create(string reason, Action restoreFunction)
        {
            return new ErrorStatusException(reason, restoreFunction);
        }

        public static ErrorStatusException CreateWithoutRestore(string reason)
        {
            // Uses an empty lambda, so Restore can be called without a null check.
            return new ErrorStatusException(reason, () => { });
        }

        private void InitializeRestoreFunction(Action restoreFunction)
        {
            RestoreFunction = restoreFunction;
        }

        public void Restore()
        {
            RestoreFunction();
        }
    }
}
