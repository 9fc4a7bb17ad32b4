/*
 * Exception thrown when a named container resolution fails, carrying the container's original
 * error as its inner exception; the protected constructor supports serialization.
 */
using System;
using System.Runtime.Serialization;


namespace SolraDex.AlyCE.IoC
{
  [Serializable]
  public class IoCResolutionException : Exception
  {
    public IoCResolutionException()
    {}

    public IoCResolutionException(string message) : base(message)
    {}

    public IoCResolutionException(string message, Exception innerException) : base(message, innerException)
    {}

    protected IoCResolutionException(SerializationInfo info, StreamingContext context) : base(info, context)
    {}
  }
}
