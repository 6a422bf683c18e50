/*
 * Deep-copies any object by serializing its whole graph with BinaryFormatter into memory and
 * deserializing it; every type in the graph must be serializable.
 */
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;

namespace Utility {
    public static class ExtensionMethods {
        public static T DeepClone<T>(this T oggetto) {
            using (MemoryStream memoryStream = new MemoryStream()) {
                BinaryFormatter binaryFormatter = new BinaryFormatter();
                    binaryFormatter.Serialize(memoryStream, oggetto);
                memoryStream.Position = 0;
                    return (T)binaryFormatter.Deserialize(memoryStream);
                }
            }
    }
}
