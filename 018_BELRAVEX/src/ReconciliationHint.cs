/*
 * One reconciliation hint, exposed to COM through _ReconciliationHint, with an id, a source, a
 * counter party, a transaction part and a list of document references. The document list is a
 * public field and is also exposed as IEnumerable. The property's setter keeps only
 * DocumentsReference items in a new list, while the constructor stores the passed list itself.
 */
using BELRAVEX.Serialization;
using Newtonsoft.Json.Linq;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace BELRAVEX
{
    /// <summary>
    /// Represents ReconciliationHint
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class ReconciliationHint : _ReconciliationHint
    {
        public List<DocumentsReference> _documentsreference;

        /// <summary>
        /// Represents ID
        /// </summary>
        public string hintId
        {
            get;
            set;
        }

        /// <summary>
        /// Represents source
        /// </summary>
        public string hintSource
        {
            get;
            set;
        }

        /// <summary>
        /// Represents counter party
        /// </summary>
        public CounterParty counterParty
        {
            get;
            set;
        }

        /// <summary>
        /// Represents transaction part
        /// </summary>
        public TransactionPart transactionPart
        {
            get;
            set;
        }

        public ReconciliationHint(List<DocumentsReference> documentsreference)
        {
            // A null list is stored as is, so documentsreference can return null.
            _documentsreference = documentsreference;
        }

        public IEnumerable documentsreference { get => _documentsreference;
            set { _documentsreference = value == null ? null : value.OfType<DocumentsReference>().ToList(); }
        }
    }
}
