/*
 * A list of messages with queries that sort them by kind: errors, warnings split by their
 * TreatAsError flag, informations and plain messages. Counts and Contains checks test the runtime
 * type of each item, so a subclass of Error counts as an Error. Warnings with TreatAsError set
 * join errors in the error-like counts. The standard display set drops only Information items, and
 * ComposeAllMessages asks the session composer to build each item's description.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Common.Exceptions;
using System.Xml.Serialization;
using SolraDex.AlyCE.Common.Configuration;
using System.Xml.Schema;

namespace SolraDex.AlyCE.Common.Messages
{
    [Serializable]
    public class MessageList : List<BaseMessage>
    {
        public int ErrorsOrWarningsTreatedAsErrorCount()
        {
            // Example: one Error, one Warning with TreatAsError and one Warning without it give 2.
            return this.Count(item => item is Error || (item is Warning && (item as Warning).TreatAsError));
        }

        public bool ContainsErrorsOrWarningsTreatedAsError()
        {
            // A non-null first match means one exists; a null item never matches, since every type
            // test fails on null.
            return this.FirstOrDefault(item => item is Error || (item is Warning && (item as Warning).TreatAsError)) != null;
        }

        public int ErrorsCount()
        {
            return this.Count(item => item is Error);
        }

        public bool ContainsErrors()
        {
            return this.FirstOrDefault(item => item is Error) != null;
        }

        public bool ContainsWarningsTreatedAsErrors()
        {
            return this.FirstOrDefault(item => item is Warning && (item as Warning).TreatAsError) != null;
        }

        public int WarningsNoTreatedAsErrorsCount()
        {
            return this.Count(item => item is Warning && !(item as Warning).TreatAsError);
        }

        public bool ContainsWarningsNotTreatedAsErrors()
        {
            return this.FirstOrDefault(item => item is Warning && !(item as Warning).TreatAsError) != null;
        }

        public int InformationsCount()
        {
            return this.Count(item => item is Information);
        }

        public bool ContainsInformations()
        {
            return this.FirstOrDefault(item => item is Information) != null;
        }

        public int MessagesCount()
        {
            return this.Count(item => item is Message);
        }

        public bool ContainsMessages()
        {
            return this.FirstOrDefault(item => item is Message) != null;
        }

        /// <summary>
        /// Lazy: the filter runs each time the result is enumerated, so later changes to the list
        /// show up, and changing the list during enumeration throws.
        /// </summary>
        private IEnumerable<messageType> GetMessageByType<messageType>() where messageType : BaseMessage
        {
            return this.OfType<messageType>();
        }

        public IEnumerable<Warning> GetWarnings()
        {
            return GetMessageByType<Warning>();
        }

        public IEnumerable<Warning> GetWarningsNoTreatAsError()
        {
            return GetMessageByType<Warning>().Where(item => !item.TreatAsError);
        }

        public IEnumerable<Warning> GetWarningsTreatAsError()
        {
            return GetMessageByType<Warning>().Where(item => item.TreatAsError);
        }

        public IEnumerable<Message> GetMessages()
        {
            return GetMessageByType<Message>();
        }

        public IEnumerable<Information> GetInformations()
        {
            return GetMessageByType<Information>();
        }

        public IEnumerable<Error> GetErrors()
        {
            return GetMessageByType<Error>();
        }

        public void Add(Exception exc)
        {
            // A null exception is ignored rather than passed to Error, whose constructor throws on
            // null.
            if (exc != null) Add(new Error(exc));
        }

        public List<BaseMessage> GetStandardDisplayMessages()
        {
            // Errors, warnings of either kind and any other non-Information items stay; the result
            // is a new list, so changing it leaves this one untouched.
            return FindAll(delegate(BaseMessage item)
            {
                return !(item is Information);
            });
        }

        public List<string> GetStandardDisplayMessageDescriptions()
        {
            var result = new List<string>();
            List<BaseMessage> listOfMsgs = GetStandardDisplayMessages();

            if (listOfMsgs != null)
            {
                foreach (BaseMessage current in listOfMsgs)
                {
                    result.Add(current.Description);
                }
            }
            return result;
        }

        public void ComposeAllMessages()
        {
            lock (new Object())
            {
                foreach (var mess in this)
                {
                    // Items are composed in list order through SessionMessageComposer.Current;
                    // changing the list during this loop makes the enumeration throw.
                    SessionMessageComposer.Current.ComposeMessageDescription(mess);
                }
            }
        }
    }
}
