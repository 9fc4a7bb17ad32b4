/*
 * JSON helpers over Json.NET: blank or null input parses to null instead of throwing, and a null
 * object serializes to null rather than the text null.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace SolraDex.EasyCRM.EasyLink.Utils
{
    public static class JsonUtils
    {
        public static JObject ToJObject(this string json)
        {
            return string.IsNullOrWhiteSpace(json) ? null : JObject.Parse(json);
        }

        public static JArray ToJArray(this string json)
        {
            return string.IsNullOrWhiteSpace(json) ? null : JArray.Parse(json);
        }

        public static string ToJson(this object obj)
        {
            return obj == null ? null : JsonConvert.SerializeObject(obj);
        }
    }
}
