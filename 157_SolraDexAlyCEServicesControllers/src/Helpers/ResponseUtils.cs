using System;
using System.IO;
using System.Linq;
using System.Text;
using Nancy;
using Nancy.Responses.Negotiation;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Controllers.Serializers;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Services.Controllers.Helpers
{
    /// <summary>
    /// Utilities per le risposte.
    /// </summary>
    public static class ResponseUtils
    {
        /// <summary>
        /// Determina se la request contiene XML nell'intestazione di Accept.
        /// </summary>
        /// <param name="module">Modulo</param>
        /// <returns>True se il modulo deve rispondere in XML</returns>
        public static bool IsXmlRequest(this INancyModule module)
        {
            return VerifyAcceptRequest(module, "application/xml");
        }

        /// <summary>
        /// Determina se la request contiene JSON nell'intestazione di Accept.
        /// </summary>
        /// <param name="module">Modulo</param>
        /// <returns>True se il modulo deve rispondere in JSON</returns>
        public static bool IsJsonRequest(this INancyModule module)
        {
            return VerifyAcceptRequest(module, "application/json");
        }

        /// <summary>
        /// Determina se la request contiene una intestazione di Accept.
        /// </summary>
        /// <param name="module">Modulo</param>
        /// <param name="acceptValue">Accept</param>
        /// <returns>True se il modulo deve rispondere in acceptValue</returns>
        private static bool VerifyAcceptRequest(this INancyModule module, string acceptValue)
        {
            if (module == null) throw new ArgumentNullException("module");
            var context = module.Context;
            var request = context.Request;
            var headers = request.Headers;
            var accepted = headers.Accept;
            bool result = accepted.Any(t => {
                var media = new MediaRange(t.Item1);
                return !media.IsWildcard && media.Matches(acceptValue);
            });
            return result;
        }

        /// <summary>
        /// Risponde usando il serializzatore.
        /// </summary>
        /// <param name="model">Risposta</param>
        /// <returns>Risposta</returns>
        public static Response Serialize(this INancyModule module, object model)
        {
            if (module == null) throw new ArgumentNullException("module");
            if (model == null) throw new ArgumentNullException("model");

            bool isXmlRequested = module.IsXmlRequest();

            // Creo un serializzatore adeguato per la richiesta
            // #9899 In caso di non specificazione si risponde in Json
            IExtendedSerializer serializer;
            // Anything not explicitly asking for XML, including requests with no Accept header,
            // gets JSON.
            if (!isXmlRequested)
            {
                serializer = new Serializers.JsonSerializer();
            }
            else
            {
                serializer = new DataContractXmlSerializer();
            }
            return InternalSerialize(model, serializer);
        }

        /// <summary>
        /// Serializza il modello sul serializzatore specifcato
        /// </summary>
        /// <param name="model">Modello</param>
        /// <param name="serializer">Serializzatore</param>
        /// <returns>Risposta</returns>
        private static Response InternalSerialize(object model, IExtendedSerializer serializer)
        {
            using (var stream = new MemoryStream())
            {
                serializer.Serialize(null, model, stream);
                var array = stream.ToArray();
                // If the serializer does not specify an encoding, UTF-8 is used for both decoding
                // and the charset.
                Encoding encoding = serializer.Encoding ?? Encoding.UTF8;
                string s = encoding.GetString(array);
                var response = (Response) s;

                response.ContentType = string.Format("{0}; charset={1}", serializer.ContentType, encoding.HeaderName);
                // Content-Length is the byte count of the serialized data, not the string's
                // character count.
                response.Headers["Content-Length"] = array.Length.ToString();
                return response;
            }
        }
    }
}
