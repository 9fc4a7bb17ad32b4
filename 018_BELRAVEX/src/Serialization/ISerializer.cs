/*
 * Defines a generic contract for turning objects of type T into strings and back.
 */
namespace BELRAVEX.Serialization
{
    public interface ISerializer<T>
    {
        string Serialize(T obj);

        T Deserialize(string input);
    }
}
