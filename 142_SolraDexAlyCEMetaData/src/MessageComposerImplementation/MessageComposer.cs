/*
 * Supplies thesaurus descriptions and codes to BaseMessageComposer from a data-access object
 * created by name through FactoryBase. The object is built once per instance with double-checked
 * locking. Each lookup runs inside a TransactionScope that suppresses any ambient transaction, so
 * these reads don't join the caller's transaction. FindMessages turns its keys into an array and
 * wraps any failure in an ArgumentException listing the ids. FindCode and GetCodesFromIdVoceTS let
 * failures propagate as thrown.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Globalization;
using System.Transactions;

using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.MetaData.MessageComposerImplementation
{
    public class MessageComposer : BaseMessageComposer
    {
        static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;
        /// <summary>
        /// SyncRoot is static and shared by all instances, while each instance keeps its own _dal,
        /// so creation in any instance serializes all instances.
        /// </summary>
        static readonly object SyncRoot = new object();

        /// <summary>
        /// Volatile, so the unlocked first check in GetDalInstance reads the latest published
        /// reference.
        /// </summary>
        volatile IThesaurusProvider _dal;

        private IThesaurusProvider GetDalInstance()
        {
            if (_dal != null) return _dal;

            lock (SyncRoot)
            {
                // The check is repeated under the lock so that two threads racing past the first
                // check create only one instance.
                if (_dal != null) return _dal;

                _dal = (IThesaurusProvider)FactoryBase.CreateInstance("SolraDex.AlyCE.Dal.MetaData", "SolraDex.AlyCE.MetaData.Descriptors.DescriptorsDal");
            }

            return _dal;
        }

        private static TransactionScope OutOfTx()
        {
            return new TransactionScope(TransactionScopeOption.Suppress);
        }

        protected override IList<Shared.Messages.ThesaurusItem> FindMessages(IEnumerable<long?> keys, CultureInfo ci)
        {
            // A null key set is treated as empty and still reaches the data-access call.
            if (keys == null) keys = new long?[0];
            // The keys are reused as an array when they already are one. The array is kept so the
            // error message can list the same ids.
            var arrKeys = keys as long?[] ?? keys.ToArray();

            try
            {
                var dal = GetDalInstance();
                // The using statement disposes the suppressing scope only after
                // RetrieveDescriptions has returned its list.
                using (OutOfTx()) return dal.RetrieveDescriptions(arrKeys, ci);
            }
            catch (System.Exception ex)
            {
                // Keys 3 and 7 give "...con id :3,7". The original exception goes into the
                // ArgumentException as its inner exception.
                var message = string.Format("Errore nel recupero delle descrizioni con id :{0}", string.Join(",", arrKeys));
                if (Logger.IsErrorEnabled()) Logger.Error(message);

                throw new ArgumentException(message, ex);
            }
        }


        protected override long FindCode(string description, CultureInfo ci)
        {
            var dal = GetDalInstance();
            using (OutOfTx()) return dal.RetrieveCodeFromDescription(description, ci);
        }

        public override IEnumerable<long> GetCodesFromIdVoceTS(long idVoceTS)
        {
            // Zero is accepted and only negative ids are rejected.
            if (idVoceTS < 0) throw new ArgumentException("idVoceTS < 0", "idVoceTS");

            var dal = GetDalInstance();
            // Distinct runs lazily when the caller enumerates, which is after the scope is
            // disposed. Codes 4, 4, 9 come back as 4, 9.
            using (OutOfTx()) return dal.RetrieveCodesFromIdVociTS(idVoceTS).Distinct();
        }
    }
}
