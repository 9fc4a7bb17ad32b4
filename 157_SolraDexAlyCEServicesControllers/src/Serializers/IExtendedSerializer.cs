/*
 * Adds a content type and text encoding to Nancy's ISerializer contract.
 */
using System.Text;
using Nancy;

namespace SolraDex.AlyCE.Services.Controllers.Serializers
{

    interface IExtendedSerializer : ISerializer
    {

        string ContentType { get; }

        Encoding Encoding { get; }
    }
}
