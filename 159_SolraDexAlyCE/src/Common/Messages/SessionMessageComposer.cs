namespace SolraDex.AlyCE.Common.Messages
{
    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using System.Linq;
    using SolraDex.AlyCE.Shared.Messages;

    /// <summary>
    /// Class used to give descriptions to System.ComponentModel.DataAnnotations.ValidationResult collections.
    /// </summary>
    /// <remarks>This class has a singleton instance per thread.</remarks>
    public class SessionMessageComposer : IMessageComposerWithCache
    {
        #region private members

        /// <summary>
        /// The assembly with the real comning message composer class.
        /// </summary>
        private const string ComposerAssemblyName = @"SolraDex.AlyCE.MetaData";

        /// <summary>
        /// The full class name of the coming message composer class.
        /// </summary>
        private const string ComposerFullClassName = @"SolraDex.AlyCE.MetaData.MessageComposerImplementation.MessageComposer";

        /// <summary>
        /// The current message composer instance with specified culture.
        /// </summary>
        [ThreadStatic]
        private static SessionMessageComposer _current = null;

        /// <summary>
        /// The message composer.
        /// </summary>
        private readonly IMessageComposerWithoutCache _composer;
        #endregion

        #region ctor
        /// <summary>
        /// Gets the current SessionMessageComposer object.
        /// </summary>
        public static SessionMessageComposer Current
        {
            get
            {
                // ThreadStatic gives every thread its own instance, so no locking is needed and a
                // composer is never shared between threads. If construction throws, _current stays
                // null and the next access tries again.
                if (_current == null)
                {
                    _current = new SessionMessageComposer();
                }

                return _current;
            }
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="SessionMessageComposer"/> class.
        /// </summary>
        public SessionMessageComposer()
        {
            try
            {
                // The cast sits inside the try, so a class that loads but does not implement
                // IMessageComposerWithoutCache is reported the same way as a load failure.
                var composer = (IMessageComposerWithoutCache)FactoryBase.CreateInstance(
                                                                                        ComposerAssemblyName,
                                                                                        ComposerFullClassName);
                this._composer = composer;
            }
            catch (Exception ex)
            {
                // Every failure is rewrapped with the class name, and the original exception stays
                // available as InnerException.
                throw new InvalidOperationException(
                                                   string.Format(
                                                                "Error creating {0} object that must implement IMessageComposer interface.",
                                                                ComposerFullClassName),
                                                   ex);
            }
        }
        #endregion

        #region public methods
        /// <summary>
        /// Gets the description from code.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="args">The arguments for parametric message.</param>
        /// <returns>String that describes the message</returns>
        public string GetDescriptionFromCode(long key, params string[] args)
        {
            // Null becomes an empty array so string.Format still runs. A template with
            // placeholders then throws FormatException.
            if (args == null)
            {
                args = new string[0];
            }

            var result = this._composer.GetDescriptionFromCode(key);
            // The string[] passes as the object[] argument, so each element fills one placeholder.
            // For example, "Field {0} is required" with args ["Name"] gives "Field Name is
            // required". A null template throws ArgumentNullException.
            return string.Format(result, args);
        }

        /// <summary>
        /// From a sequence of codes, it warms up the local cache to speed-up the descriptions retrieval.
        /// Returns the dictionary of these messages.
        /// </summary>
        /// <param name="keys">The list of keys.</param>
        /// <param name="idVoceTS">The vocabulary identifier that is part of the localized message.
        /// It is used to reduce the dimension of the required cache</param>
        /// <returns>A dictionary that is a composition between keys and messages</returns>
        public IDictionary<long, string> CacheDescriptionsFromCodes(
                                                                   IEnumerable<long?> keys,
                                                                   long? idVoceTS = null)
        {
            return this._composer.GetDescriptionsFromCodes(keys, idVoceTS);
        }
        #endregion

        #region Internal methods
        /// <summary>
        /// Composes an object localized description.
        /// </summary>
        /// <param name="message">The message to localize.</param>
        internal void ComposeMessageDescription(BaseMessage message)
        {
            if (!message.AlreadyDescriptionComposed)
            {
                string description = this.GetDescriptionFromCode(message.Code, message.Args);
                message.SetLocalizedDescription(description);
            }
        }
        #endregion

        #region ICILazyMessageComposer Members

        /// <summary>
        /// Gets the code from description.
        /// </summary>
        /// <param name="description">The description.</param>
        /// <param name="ci">The culture information.</param>
        /// <returns>The code for description</returns>
        public long GetCodeFromDescription(string description, CultureInfo ci)
        {
            return this._composer.GetCodeFromDescription(description, ci);
        }
        #endregion

        /// <summary>
        /// Return a list with localized descriptions for a vocabulary item.
        /// </summary>
        /// <param name="idVociTS">The thesaurus vocab identification numbers.</param>
        /// <returns>Descriptions for the required vocabolary</returns>
        /// <exception cref="System.ArgumentNullException">When idVociTS argument is null.</exception>
        public IList<ThesaurusData> GetDescriptionsFromIdVociTS(params long[] idVociTS)
        {
            if (idVociTS == null)
            {
                throw new ArgumentNullException("idVociTS");
            }

            // There is one entry per identifier, in input order. Duplicates are looked up again
            // and appear twice, and an empty array returns an empty list.
            List<ThesaurusData> result = new List<ThesaurusData>(idVociTS.Length);

            foreach (var item in idVociTS)
            {
                var list = this._composer.GetCodesFromIdVoceTS(item);
                var dictionary = this.CacheDescriptionsFromCodes(list.Cast<long?>(), item);

                ThesaurusData thesaurusData = new ThesaurusData
                    {
                        IdVoceTS = item,
                        Data = dictionary
                    };

                result.Add(thesaurusData);
            }

            return result;
        }

        /// <summary>
        /// Clears the local cache
        /// </summary>
        public void CacheInvalidate()
        {
            // Only composers deriving from BaseMessageComposer support invalidation; any other
            // implementation is left as is without error. Only this instance's composer is
            // reached.
            BaseMessageComposer baseComposer = this._composer as BaseMessageComposer;

            if (baseComposer != null)
            {
                baseComposer.CacheInvalidate();
            }
        }
    }
}
