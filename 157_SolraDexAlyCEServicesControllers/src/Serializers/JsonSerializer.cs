/*
 * Writes models as JSON text produced by Utils.ToJson and reports application/json with UTF-8.
 */
using System;
using System.IO;
using System.Text;
using Nancy;
using Nancy.Extensions;
using SolraDex.AlyCE.Services.Common;

namespace SolraDex.AlyCE.Services.Controllers.Serializers
{
  class JsonSerializer
    : BaseSerializer
  {
    protected override ISerializer CreateDefaultSerializer()
    {
      return new Nancy.Responses.DefaultJsonSerializer();
    }

    public override string ContentType
    {
      get { return "application/json"; }
    }

    public override Encoding Encoding
    {
      get { return Encoding.UTF8; }
    }

    protected override StreamWriter InternalCreateStreamWriter(Nancy.IO.UnclosableStreamWrapper stream)
    {
      if (stream == null)
        throw new ArgumentNullException("stream");

      // This overload writes UTF-8 without a byte order mark, whereas passing Encoding.UTF8 would
      // emit one at the start of the output.
      return new StreamWriter(stream);
    }

    protected override void InternalSerialize(object obj, StreamWriter writer)
    {
      if (writer == null)
        throw new ArgumentNullException("writer");

      var jsonText = Utils.ToJson(obj);

      // The JSON is written as a single string, and the base Serialize disposes the writer, which
      // flushes it.
      writer.Write(jsonText);

      if (Logger.IsDebugEnabled())
        Logger.Debug("JsonSerializer.InternalSerialize");
    }
  }
}
