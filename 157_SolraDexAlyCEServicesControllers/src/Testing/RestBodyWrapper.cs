/*
 * Holds raw response bytes and returns them as UTF-8 text, or as a new MemoryStream over the same
 * array on each call.
 */
using System;
using System.IO;
using System.Text;

namespace SolraDex.AlyCE.Services.Controllers.Testing
{
  public class RestBodyWrapper
    : IBodyWrapper
  {
    private readonly byte[] _bytes;

    public RestBodyWrapper(byte[] bytes)
    {
      if (bytes == null)
        throw new ArgumentNullException("bytes");

      _bytes = bytes;
    }

    public string AsString()
    {
      return Encoding.UTF8.GetString(_bytes);
    }

    public Stream AsStream()
    {
      return new MemoryStream(_bytes);
    }
  }
}
