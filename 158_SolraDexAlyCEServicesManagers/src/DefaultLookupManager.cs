using System;

namespace SolraDex.AlyCE.Services.Managers {

    internal class DefaultLookupManager: BaseInternalLookupManager
    {
        /// <summary>
        /// Set once in the constructor and never changed.
        /// </summary>
        private readonly string _lookupName;
        private readonly string _entityName;

        public override string LookupName {
            get { return _lookupName; }
        }

        public override string EntityName {
            get { return _entityName; }
        }

        /// <summary>
        /// Creates a new instance of the <see cref="DefaultLookupManager"/> type.
        /// </summary>
        /// <param name="lookupName">The name (case-sensitive) of the Lookup to manage.
        /// Cannot be null.</param>
        public DefaultLookupManager(string lookupName)
            : this(lookupName, null) {
        }

        /// <summary>
        /// Creates a new instance of the <see cref="DefaultLookupManager"/> type.
        /// </summary>
        /// <param name="lookupName">The name (case-sensitive) of the Lookup to manage.
        /// Cannot be null.</param>
        public DefaultLookupManager(string lookupName, string entityName) {
            // Only null is rejected; an empty or whitespace lookup name is kept as given.
            if (lookupName == null) {
                throw new ArgumentNullException("lookupName");
            }
            _lookupName = lookupName;
            // A null entity name is stored as empty, so EntityName never returns null, including
            // for the one-argument constructor.
            _entityName = entityName ?? string.Empty;
        }
    }
}
