/*
 * Extension methods that turn an object into BinaryFormatter bytes and back, and deep-copy an
 * object by serializing it into memory and reading it straight back.
 */
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;

namespace ZENLELIX.LegacyFrameworkMethods
{
    public static class LegacyFrameworkSerialization
    {
        public static T DeserializeBinaryFormatterByteArray<T>(this byte[] byteArray)
        {
            var stream = new MemoryStream(byteArray);
            // An empty array returns default(T), such as null or 0, instead of calling
            // Deserialize.
            if (stream.Length == 0)
            {
                return default(T);
            }

            var bformatter = new BinaryFormatter();

            return (T)bformatter.Deserialize(stream);
        }

        public static byte[] SerializeBinaryFormatterByteArray<T>(this T data)
        {
            var bf = new BinaryFormatter();
            var stream = new MemoryStream();
            bf.Serialize(stream, data);
            // ToArray copies the whole buffer even though the position sits at the end.
            return stream.ToArray();
        }

        public static T BinaryFormatterClone<T>(this T data)
        {
            var bf = new BinaryFormatter();
            var stream = new MemoryStream();
            bf.Serialize(stream, data );
            // Serialize leaves the position at the end, so without rewinding, Deserialize would
            // find no data.
            stream.Position = 0;

            return (T)bf.Deserialize(stream);
        }
    }
}
