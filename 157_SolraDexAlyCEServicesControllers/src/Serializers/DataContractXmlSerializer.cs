/*
 * Writes models as XML with DataContractSerializer, using Nancy's XML default encoding. The static
 * constructor enables XmlSettings encoding once, before the type is first used.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Diagnostics;
using System.Text;
using System.Runtime.Serialization;
using System.Xml;
using Nancy;
using Nancy.Xml;

namespace SolraDex.AlyCE.Services.Controllers.Serializers
{
  class DataContractXmlSerializer
    : BaseSerializer
  {
    static DataContractXmlSerializer()
    {
      XmlSettings.EncodingEnabled = true;
    }

    protected override ISerializer CreateDefaultSerializer()
    {
      return new Nancy.Responses.DefaultXmlSerializer();
    }

    public override string ContentType
    {
      get { return "application/xml"; }
    }

    public override Encoding Encoding
    {
      get { return XmlSettings.DefaultEncoding; }
    }

    protected override void InternalSerialize(object obj, StreamWriter writer)
    {
      if (writer == null)
        throw new ArgumentNullException("writer");

      // A null model writes nothing, so the response body stays empty.
      if (obj == null)
        return;

      var t = obj.GetType();
      // The contract is taken from the runtime type, so a derived model is written with its own
      // members rather than those of a declared base.
      var s = new DataContractSerializer(t);
      // The XmlTextWriter wraps the shared StreamWriter, so it is flushed rather than disposed
      // to leave the writer and the underlying stream open.
      var xw = new XmlTextWriter(writer);
      s.WriteObject(xw, obj);
      xw.Flush();

      if (Logger.IsDebugEnabled())
        Logger.Debug("DataContractXmlSerializer.InternalSerialize");
    }
  }
}
