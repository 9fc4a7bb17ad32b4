/*
 * Converts message parts to and from JSON: SerializePart turns a name/value pair into a JObject,
 * and DeserializePart builds an object from a type string and JSON text.
 */
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.UI.Common.Messages
{
    public interface IPartSerializer
    {
        JObject SerializePart(KeyValuePair<string, object> part); 

        Object DeserializePart(string partType, string jsonString);
    }
}
