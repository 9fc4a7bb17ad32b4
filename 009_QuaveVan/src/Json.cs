using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace QuaveVan
{
    internal static class Json
    {
        /// <summary>The JSON text indented for reading.</summary>
        public static string Beautify(string json)
        {
            return JToken.Parse(json).ToString(Formatting.Indented);
        }
    }
}
