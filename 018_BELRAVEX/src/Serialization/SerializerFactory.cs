/*
 * Creates a serializer for T from a SerializerType; Json is the only value and yields the
 * Newtonsoft-based implementation.
 */
namespace BELRAVEX.Serialization
{
    enum SerializerType
    {
        Json
    }

    static class SerializerFactory<T>
    {
        internal static ISerializer<T> Create(SerializerType serializerType)
        {
            ISerializer<T> serializer = null;

            switch(serializerType)
            {
                case SerializerType.Json:
                    serializer = new JsonSerializer<T>();
                    break;
            }

            // A value cast from outside the enum matches no case, so null is returned.
            return serializer;
        }
    }
}
