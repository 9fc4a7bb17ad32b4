/*
 * A serializable technical exception for service helpers that adds no state of its own and passes
 * every constructor's arguments unchanged to OxTechnicalException.
 */
#region

using System;
using System.Runtime.Serialization;
using Ox.Sys.ModelException;

#endregion

namespace Ox.Sys.JalsaLio.Helpers
{
    [Serializable]
    public class ServiceHelperException : OxTechnicalException
    {
        public ServiceHelperException()
        {
        }

        public ServiceHelperException(string message)
            : base(message)
        {
        }

        public ServiceHelperException(string message, Exception inner)
            : base(message, inner)
        {
        }

        /// <summary>
        /// Serialization calls this constructor to rebuild the exception from stored data.
        /// </summary>
        protected ServiceHelperException(
            SerializationInfo info,
            StreamingContext context) : base(info, context)
        {
        }
    }
}
