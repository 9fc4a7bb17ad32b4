/*
 * Runs caller code between a start and a stop of the Load status, on a StatusManager that holds
 * every status kind. Any exception thrown by that code becomes an Error status carrying the
 * exception message instead of being rethrown. A DBCBehaviour checks that StatusManager is
 * non-null before and after each run. The three Execute overloads cover async functions, actions
 * and synchronous functions.
 */
using System;
using System.Threading.Tasks;

namespace SolraDex.AlyCE.Presentation
{
    public class StatusManagementBehaviour
    {
        protected DBCBehaviour DBCBehaviour { get; set; }
        public IStatusManager StatusManager { get; set; }

        protected StatusManagementBehaviour()
        {
            InitializeDBC();
            InitializeStatusManager();

            // StatusManager is public and settable, and the invariant is checked again around
            // every Execute, not only here.
            DBCBehaviour.EnsureInvariants();
        }

        public static StatusManagementBehaviour Create()
        {
            return new StatusManagementBehaviour();
        }

        private void InitializeDBC()
        {
            DBCBehaviour = DBCBehaviour.Create();
            DBCBehaviour.DeclareInvariant(() => StatusManager != null);
        }

        private void InitializeStatusManager()
        {
            StatusManager = Presentation.StatusManager.CreateWithEveryAllowedStatus();
        }

        /// <summary>
        /// Executes an async function with a loading animation
        /// </summary>
        /// <typeparam name="T">The generic type of the return value of the async function</typeparam>
        /// <param name="function">The async function to execute with loading status</param>
        /// <param name="loadingMessage">The message to be set as loading message</param>
        public async Task<T> Execute<T>(Func<Task<T>> function, string loadingMessage)
        {
            DBCBehaviour.EnsureInvariants();
            // A precondition failure is thrown before the try block, so it reaches the caller
            // instead of becoming an Error status.
            DBCBehaviour.EnsurePrecondition("StatusManagementBehaviour#Execute function correctness", () => function != null);
            DBCBehaviour.EnsurePrecondition("StatusManagementBehaviour#Execute loadingMessage correctness", () => !string.IsNullOrEmpty(loadingMessage));

            T result;

            try
            {
                StatusManager.StartLoading(loadingMessage);

                // An exception from the awaited task lands in the catch and the caller gets
                // default(T), such as null or 0, so callers must check the Error status to tell a
                // failure from a real default result.
                result = await function();

                StatusManager.StopLoading();
            }
            catch (Exception exc)
            {
                StatusManager.StopLoading();
                // If the Error status is already started, Start keeps its earlier message, so this
                // exception's message is not shown.
                StatusManager.StartError(exc.Message);

                result = default(T);
            }

            DBCBehaviour.EnsureInvariants();

            return result;
        }

        /// <summary>
        /// Executes an action with a loading animation
        /// </summary>
        /// <param name="function">The action to execute with loading status</param>
        /// <param name="loadingMessage">The message to be set as loading message</param>
        public void Execute(Action function, string loadingMessage)
        {
            DBCBehaviour.EnsureInvariants();
            DBCBehaviour.EnsurePrecondition("StatusManagementBehaviour#Execute function correctness", () => function != null);
            DBCBehaviour.EnsurePrecondition("StatusManagementBehaviour#Execute loadingMessage correctness", () => !string.IsNullOrEmpty(loadingMessage));

            try
            {
                StatusManager.StartLoading(loadingMessage);
                // Unlike the two function overloads, this one stops loading in finally, which runs
                // after StartError when the action throws.
                function();
            }
            catch (Exception exc)
            {
                StatusManager.StartError(exc.Message);
            }
            finally
            {
                StatusManager.StopLoading();
            }

            DBCBehaviour.EnsureInvariants();
        }

        public T Execute<T>(Func<T> function, string loadingMessage)
        {
            DBCBehaviour.EnsureInvariants();
            DBCBehaviour.EnsurePrecondition("StatusManagementBehaviour#Execute action correctness", () => function != null);
            DBCBehaviour.EnsurePrecondition("StatusManagementBehaviour#Execute loadingMessage correctness", () => !string.IsNullOrEmpty(loadingMessage));

            T result;

            try
            {
                StatusManager.StartLoading(loadingMessage);

                result = function();

                StatusManager.StopLoading();
            }
            catch (Exception exc)
            {
                StatusManager.StopLoading();
                StatusManager.StartError(exc.Message);

                // Same handling as the async overload: loading stops first, then the error starts,
                // and default(T) is returned.
                result = default(T);
            }

            DBCBehaviour.EnsureInvariants();

            return result;
        }
    }
}
