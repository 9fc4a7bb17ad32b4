/*
 * Implements the serializer contract explicitly with Newtonsoft JSON, so its methods are reachable
 * only through ISerializer<T>.
 */
using Newtonsoft.Json;

namespace BELRAVEX.Serialization
{
    class JsonSerializer<T> : ISerializer<T>
    {
        string ISerializer<T>.Serialize(T obj)
        {
            // Properties that are null are left out of the output.
            return JsonConvert.SerializeObject(obj, new JsonSerializerSettings { NullValueHandling = NullValueHandling.Ignore });
        }

        T ISerializer<T>.Deserialize(string input)
        {
            return JsonConvert.DeserializeObject<T>(input);
        }
    }
}
