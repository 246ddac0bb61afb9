using System;
using System.IO;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Json;
using System.Text;

namespace BRILAVEL.GENNECT.One.Common.Utilities.Serializer
{
    /// <summary>
    /// DataContract JSON: member names come from [DataMember(Name = ...)].
    /// Dictionaries are written as plain JSON objects.
    /// </summary>
    public static class JsonSerializer
    {
        internal static DataContractJsonSerializer Create(Type type)
        {
            return new DataContractJsonSerializer(type, new DataContractJsonSerializerSettings
            {
                UseSimpleDictionaryFormat = true,
            });
        }

        /// <summary>Object to JSON text; enc is the encoding of the bytes in between (UTF-8 by default).</summary>
        public static string Serialize<T>(T obj, Encoding enc = null)
        {
            enc = enc ?? Encoding.UTF8;
            using (var ms = new MemoryStream())
            {
                using (var writer = JsonReaderWriterFactory.CreateJsonWriter(ms, enc, false))
                {
                    Create(typeof(T)).WriteObject(writer, obj);
                }
                return enc.GetString(ms.ToArray());
            }
        }

        /// <summary>JSON text to object; null (default) when the text is not valid JSON for T.</summary>
        public static T Deserialize<T>(string json, Encoding enc = null)
        {
            object obj = Deserialize(typeof(T), json, enc);
            return obj is T ? (T)obj : default(T);
        }

        /// <summary>JSON text to an object of the type; null when the text is empty or not valid JSON for it.</summary>
        internal static object Deserialize(Type type, string json, Encoding enc = null)
        {
            if (string.IsNullOrEmpty(json)) return null;
            try
            {
                using (var ms = new MemoryStream((enc ?? Encoding.UTF8).GetBytes(json.TrimStart('\uFEFF'))))
                {
                    return Create(type).ReadObject(ms);
                }
            }
            catch (SerializationException)
            {
                return null;
            }
        }

        /// <summary>Writes the object's JSON to a file (no BOM).</summary>
        public static void SerializeToFile<T>(string path, T obj, Encoding enc = null)
        {
            enc = enc ?? Encoding.UTF8;
            File.WriteAllText(path, Serialize(obj, enc), enc is UTF8Encoding ? new UTF8Encoding(false) : enc);
        }
    }
}
