using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Linq;


namespace SolraDex.AlyCE.Common.Messages
{
    /// <summary>
    /// Message container holder
    /// </summary>
    public class MessageContainer
    {
        /// <summary>
        /// Lock object to use as sync object for the list.
        /// </summary>
        private readonly object _syncLock;

        /// <summary>  
        /// Lista de mensajes  
        /// </summary>  
        private InternalMessageList MessageList { get; set; }

        /// <summary>
        /// Warnings whose codes must not block an operation; only their Code is used when matching
        /// against incoming messages in AddMessage.
        /// </summary>
        private InternalMessageList WarningsToByPass { get; set; }

        /// <summary>
        /// Initializes a new MessageContainer.
        /// </summary>
        public MessageContainer()
        {
            _syncLock = new object();
            MessageList = new InternalMessageList();
            WarningsToByPass = new InternalMessageList();
        }


        /// <summary>
        /// Callers must already hold _syncLock or accept that it is re-entered; Monitor locks are
        /// re-entrant on the same thread, so the nested lock from the Take methods does not
        /// deadlock.
        /// </summary>
        private void ComposeAllMessages()
        {
			var composer = SessionMessageComposer.Current;

            lock (_syncLock)
            {
                foreach (var message in MessageList)
                {
					composer.ComposeMessageDescription(message);
                }
            }

        }

        /// <summary>
        /// Add's a new message to the list.
        /// </summary>
        /// <param name="message"></param>
        public void AddMessage(IMessage message)
        {
            // A message that is not a BaseMessage makes this cast throw InvalidCastException.
            AddMessage((BaseMessage)message);
        }

        /// <summary>
        /// Add's a new message to the list.
        /// </summary>
        /// <param name="message"></param>
        public void AddMessage(BaseMessage message)
        {
            lock (_syncLock)
            {
                var warning = message as Warning;
                if (warning != null)
                {
                    // Matching is by code only, so a bypass registered through a bare MessageCodes
                    // also covers warnings created elsewhere with that code.
                    var existingWarningToByPass = WarningsToByPass.FirstOrDefault(m => m.Code == message.Code);
                    // Only lowers TreatAsError; the warning is still added and counted by
                    // ContainsWarnings.
                    if (existingWarningToByPass != null)
                        warning.TreatAsError = false;
                }

                MessageList.Add(message);
            }
        }

        /// <summary>
        /// Add warning to by pass list (will be a bypassed when send/ add/remove).
        /// </summary>
        /// <param name="warning"></param>
        public void AddWarningToByPass(Warning warning)
        {
            lock (_syncLock)
            {
                WarningsToByPass.Add(warning);
            }
        }

        /// <summary>
        /// Add warning to by pass list (will be a bypassed when send/ add/remove).
        /// </summary>
        /// <param name="messageCode"></param>
        public void AddWarningToByPass(MessageCodes messageCode)
        {
            lock (_syncLock)
            {
                var warning = new Warning(messageCode);
                WarningsToByPass.Add(warning);
            }
        }

        /// <summary>
        /// Add warning to by pass list (will be a bypassed when send/ add/remove).
        /// </summary>
        /// <param name="warnings"></param>
        public void AddWarningsToByPass(IEnumerable<Warning> warnings)
        {
            lock (_syncLock)
            {
                foreach (var warning in warnings)
                {
                    WarningsToByPass.Add(warning);
                }
            }
        }


        /// <summary>
        /// Empty the warning by pass list
        /// </summary>
        public void ClearWarningToByPass(Warning warning)
        {
            lock (_syncLock)
            {
                // The argument is ignored and the whole bypass list is emptied.
                WarningsToByPass.Clear();
            }
        }

        /// <summary>
        /// Add errors from validation results
        /// </summary>
        /// <param name="validationResults"></param>
        public void AddErrors(ICollection<ValidationResult> validationResults)
        {
            lock (_syncLock)
            {
                foreach (var validationResult in validationResults)
                {
                    // Every validation result becomes an Error, never a Warning, so the bypass
                    // list does not apply here.
                    var error = new Error(validationResult);

                    MessageList.Add(error);
                }
            }
        }

        /// <summary>
        /// Add's a new messages to the list.
        /// </summary>
        /// <param name="messages"></param>
        public void AddMessages(IEnumerable<BaseMessage> messages)
        {
            lock (_syncLock)
            {
                foreach (var message in messages)
                {
                    var warning = message as Warning;
                    // Uses Contains, which relies on the message type's equality rather than
                    // matching by Code as AddMessage does, so the two paths can disagree for equal
                    // codes.
                    if (warning != null && WarningsToByPass.Contains(message))
                        warning.TreatAsError = false;

                    MessageList.Add(message);
                }
            }
        }

        /// <summary>
        /// Limpia las lista de mensajes y devuelve
        /// su contenido
        /// </summary>
        /// <returns></returns>
        public MessageList TakeMessages()
        {
            lock (_syncLock)
            {
                // Descriptions are composed before the list is copied, so the returned messages
                // carry their text.
                ComposeAllMessages();

                var result = new MessageList();

                // Highest Level first; messages with the same Level keep their insertion order
                // because OrderByDescending is a stable sort.
                result.AddRange(MessageList.OrderByDescending(e => e.Level));

                MessageList.Clear();

                return result;
            }
        }

        /// <summary>
        /// Take the warnings treat as error and remove from the main list (errors with warning code)
        /// </summary>
        /// <returns>Main with only error list</returns>
        public MessageList TakeWarningsTreatAsErrors()
        {
            lock (_syncLock)
            {
                ComposeAllMessages();

                var errorsWithWarningCode = new MessageList();

                var errorsWithWarningCodeFromMsgList = MessageList
                    .OfType<Warning>()
                    .Where(w => w.TreatAsError);

                errorsWithWarningCode.AddRange(errorsWithWarningCodeFromMsgList);

                // The copy is iterated, not MessageList, so removing items does not invalidate the
                // enumeration.
                foreach (var bm in errorsWithWarningCode)
                {
                    MessageList.Remove(bm);
                }

                return errorsWithWarningCode;
            }
        }

        /// <summary>
        /// Take the errors and the warnings treat as error and remove them from the main list
        /// </summary>
        /// <returns>Main with only error list</returns>
        public MessageList TakeErrors()
        {
            lock (_syncLock)
            {
                ComposeAllMessages();

                var errorsWithWarningCode = new MessageList();

                // Errors come first in the result, followed by warnings still treated as errors.
                IEnumerable<BaseMessage> errorsWithWarningCodeFromMsgList = MessageList.OfType<Error>();

                errorsWithWarningCode.AddRange(errorsWithWarningCodeFromMsgList);

                // Unlike the count properties, no Except against WarningsToByPass is applied here,
                // so the bypass list affects this only through the TreatAsError flag set when a
                // message is added.
                errorsWithWarningCodeFromMsgList = MessageList
                    .OfType<Warning>()
                    .Where(w => w.TreatAsError);

                errorsWithWarningCode.AddRange(errorsWithWarningCodeFromMsgList);

                foreach (var bm in errorsWithWarningCode)
                {
                    MessageList.Remove(bm);
                }

                return errorsWithWarningCode;
            }
        }


        /// <summary>
        /// Gets the warning list to by pass.
        /// </summary>
        /// <returns></returns>
        public MessageList PeekWarningsToByPass()
        {
            lock (_syncLock)
            {
                var result = new MessageList();

                var warningsToByPass = WarningsToByPass.OfType<Warning>();

                result.AddRange(warningsToByPass);

                return result;
            }
        }

        /// <summary>
        /// Clears the message list.
        /// </summary>
        public void ClearMessages(bool clearWarnings = true)
        {
            lock (_syncLock)
            {
                MessageList.Clear();

                if (clearWarnings)
                    WarningsToByPass.Clear();
            }
        }

        /// <summary>
        /// The count of existing errors on the list.
        /// </summary>
        public int ErrorsCount
        {
            get
            {
                lock (_syncLock)
                {
                    return MessageList.OfType<Error>().Count();
                }
            }
        }

        /// <summary>
        /// The count of existing warning treat as error on the list.
        /// </summary>
        public int WarningTreatAsErrorCount
        {
            get
            {
                lock (_syncLock)
                {
                    // Except filters out warnings equal to a bypass entry and also removes
                    // duplicates, so the same warning added twice is counted once.
                    return MessageList
                        .OfType<Warning>()
                        .Where(w => w.TreatAsError)
                        .Except(WarningsToByPass)
                        .Count();
                }
            }
        }

        /// <summary>
        /// Errors and warnings treat as error count
        /// </summary>
        public int ErrorAndWarningTreatAsErrorCount
        {
            get
            {
                lock (_syncLock)
                {
                    // Both properties take the same lock again; this is allowed because Monitor
                    // locks are re-entrant.
                    return ErrorsCount + WarningTreatAsErrorCount;
                }
            }
        }

        /// <summary>
        /// Checks if the list contains errors.
        /// </summary>
        public bool ContainsErrors
        {
            get
            {
                lock (_syncLock)
                {
                    return MessageList.OfType<Error>().Any();
                }
            }
        }


        /// <summary>
        /// Checks if the list contains warnings treat as error.
        /// </summary>
        public bool ContainsWarningsTreatAsError
        {
            get
            {
                lock (_syncLock)
                {
                    return MessageList
                        .OfType<Warning>()
                        .Where(w => w.TreatAsError)
                        .Except(WarningsToByPass)
                        .Any();
                }
            }
        }

        /// <summary>
        /// Checks if the list contains warnings.
        /// </summary>
        public bool ContainsWarnings
        {
            get
            {
                lock (_syncLock)
                {
                    return MessageList.OfType<Warning>().Any();
                }
            }
        }

        /// <summary>
        /// Check if passed warning is marked to be ignored.
        /// </summary>
        /// <param name="warning">Warning to check.</param>
        /// <returns><c>true</c> if is marked as to bypass., <c>false</c> otherwise.</returns>
        public bool IsWarningToBypass(Warning warning) { return WarningsToByPass.Contains(warning); }

        /// <summary>
        /// Runs without taking _syncLock, unlike the other members that read WarningsToByPass.
        /// </summary>
        public bool IsWarningToBypass(Int64 warningCode) { return WarningsToByPass.Any(w => w.Code == warningCode); }
    }
}
