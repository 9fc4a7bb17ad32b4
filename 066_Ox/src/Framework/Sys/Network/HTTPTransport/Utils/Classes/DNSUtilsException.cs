/*
 * Exception for DNS utility failures that passes its message and any inner exception on to
 * PRISATROException.
 */
using System;


namespace Ox.Framework.Sys.Network.HTTPTransport.Utils.Classes
{
	public class DNSUtilsException: PRISATROException
	{
        /// <summary>
        /// Takes Message and E from the error-event arguments; a null argument throws
        /// NullReferenceException before the base constructor runs.
        /// </summary>
        public DNSUtilsException(PRISATROEventErrorsArgs Err) : base(Err.Message, Err.E) { }
        public DNSUtilsException(String _Message) : base(_Message) { }
        public DNSUtilsException(String _Message, Exception _InnerException) : base(_Message, _InnerException) { }

	}//End of DNSUtilsException

}//End of namespace: Ox.Framework.Sys.Network.HTTPTransport.Utils.Classes
