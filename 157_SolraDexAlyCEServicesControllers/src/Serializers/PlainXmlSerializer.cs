/*
 * Writes models with XmlSerializer for their runtime type, in Nancy's XML default encoding. The
 * Obsolete attribute is marked as an error, so any code that refers to this class fails to
 * compile, and DataContractXmlSerializer takes its place.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Text;
using System.Xml.Serialization;
using Nancy;
using Nancy.Extensions;
using Nancy.Xml;

namespace SolraDex.AlyCE.Services.Controllers.Serializers
{
  [Obsolete("Usare 'DataContractXmlSerializer'", error: true)]
  class PlainXmlSerializer
    : BaseSerializer
  {
    static PlainXmlSerializer()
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

      // A null model produces an empty body rather than an XML nil element.
      if (obj == null)
        return;

      // http://www.codeproject.com/Tips/367341/Some-Problems-and-Solutions-with-NET-Web-API-XML-F

      var t = obj.GetType();
      // XmlSerializer needs public members and a parameterless constructor on the runtime type,
      // and throws when it is built for a type that lacks them.
      var s = new XmlSerializer(t);
      s.Serialize(writer, obj);
    }
  }
}
