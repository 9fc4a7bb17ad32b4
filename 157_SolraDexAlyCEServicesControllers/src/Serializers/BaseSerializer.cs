/*
 * Serializes Nancy response models through a routine each subclass supplies, while the subclass's
 * default Nancy serializer answers content-type and extension queries. Serialize wraps the
 * caller's stream so that disposing the writer leaves that stream open. It then builds a
 * StreamWriter in the subclass encoding and calls InternalSerialize. A failure inside
 * InternalSerialize is not rethrown: its message is written into the same output unless error
 * traces are disabled.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using Nancy;
using Nancy.IO;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Services.Controllers.Serializers
{
  abstract class BaseSerializer
    : IExtendedSerializer
  {
    protected readonly ISerializer DefaultSerializer;

    protected BaseSerializer()
    {
      // This runs in the base constructor, before any derived constructor body, so an override
      // must not rely on derived instance state.
      DefaultSerializer = CreateDefaultSerializer();
    }

    protected abstract ISerializer CreateDefaultSerializer();

    public IEnumerable<string> Extensions
    {
      get { return DefaultSerializer.Extensions; }
    }

    public abstract string ContentType
    {
      get;
    }

    public abstract Encoding Encoding
    {
      get;
    }

    public bool CanSerialize(string contentType)
    {
      return DefaultSerializer.CanSerialize(contentType);
    }

    public void Serialize<TModel>(string contentType, TModel model, Stream outputStream)
    {
      // Only a null or empty contentType is accepted; the subclass's ContentType decides the
      // format instead.
      if (!String.IsNullOrEmpty(contentType))
        throw new ArgumentException("contentType unused: should be null", "contentType");

      if (outputStream == null)
        throw new ArgumentNullException("outputStream");

      // The wrapper ignores close and dispose, so disposing the writer flushes into outputStream
      // without closing it.
      using (var stream = new UnclosableStreamWrapper(outputStream))
      {
        var writer = InternalCreateStreamWriter(stream);
        using (writer)
        {
          try
          {
            InternalSerialize(model, writer);
          }
          catch (Exception ex)
          {
            // Any text already written stays in the output, and the message is appended after it.
            if (!(StaticConfiguration.DisableErrorTraces))
              writer.Write(ex.Message);
          }
        }
      }
    }

    protected virtual StreamWriter InternalCreateStreamWriter(UnclosableStreamWrapper stream)
    {
      if (stream == null)
        throw new ArgumentNullException("stream");

      return new StreamWriter(stream, Encoding);
    }

    protected abstract void InternalSerialize(object obj, StreamWriter writer);

    protected static readonly ILogManager Logger = FrameworkServices.FwLogger;
  }
}
