/*
 * A serializable exception subtype that adds no members, so each constructor passes its arguments
 * unchanged to PRISATROException.
 */
using System;

namespace Ox.Framework.Sys.PRISATRODiagnostics
{
    [Serializable()]
    public class PRISATROTimeTransactionTraceException: PRISATROException
    {
        public PRISATROTimeTransactionTraceException(): base() {}

        public PRISATROTimeTransactionTraceException(string message ): base ( message ) {}

        public PRISATROTimeTransactionTraceException(string message, Exception inner): base(message, inner) {}

        /// <summary>
        /// Lets the serialization formatter rebuild the exception; the stored info and context go
        /// straight to the base.
        /// </summary>
        protected PRISATROTimeTransactionTraceException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context): base(info, context) {}
    }
}
