using System;
using System.Runtime.Serialization;

namespace Ox.Framework.Sys.ComposantModel
{

    /// <summary>
    ///  L'exception [PRISATROExternalDelegateIsBusyException] représente une exception lancée pendant l'accès aux méthodes d'un composant PRISATRO enverrouillé.
    /// </summary>
    /// <remarks>classe serializable compatible soap.</remarks>
    [Serializable]
    public class PRISATROExternalDelegateIsBusyException : PRISATROException
    {
        public PRISATROExternalDelegateIsBusyException() { }
        public PRISATROExternalDelegateIsBusyException(string message) : base(message) { }
        public PRISATROExternalDelegateIsBusyException(string message, Exception inner) : base(message, inner) { }
        /// <summary>
        /// The formatter calls this constructor to rebuild the exception on deserialization, so
        /// removing it breaks reading serialized instances.
        /// </summary>
        protected PRISATROExternalDelegateIsBusyException(
        SerializationInfo info,
        StreamingContext context)
            : base(info, context)
        { }
        /// <summary>
        /// Hands the error event details straight to PRISATROException.
        /// </summary>
        public PRISATROExternalDelegateIsBusyException(PRISATROEventErrorsArgs Err):base(Err){}
    }
}
