using System;
using System.Linq;
using System.Reflection;

namespace BRILAVEL.GENNECT.One.Common.Model
{
    /// <summary>Small helpers for parsing and comparing (in Model: every caller imports that namespace).</summary>
    public static class CommonUtil
    {
        /// <summary>Splits the text and trims every part.</summary>
        public static string[] SplitTrim(string text, char[] separators, StringSplitOptions options = StringSplitOptions.None)
        {
            if (text == null) return new string[0];
            string[] parts = text.Split(separators, StringSplitOptions.None).Select(s => s.Trim()).ToArray();
            return options == StringSplitOptions.RemoveEmptyEntries ? parts.Where(s => s.Length > 0).ToArray() : parts;
        }

        /// <summary>
        /// True when every public property of a equals that of b; with b null, true when a is null
        /// or holds nothing (every property null or an empty string).
        /// </summary>
        public static bool ComparePropertiesTo(this object a, object b)
        {
            if (a == null) return b == null;
            PropertyInfo[] props = a.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance)
                .Where(p => p.CanRead && p.GetIndexParameters().Length == 0).ToArray();
            if (b == null)
                return props.All(p => { object v = p.GetValue(a, null); return v == null || (v is string && ((string)v).Length == 0); });
            if (a.GetType() != b.GetType()) return false;
            return props.All(p => Equals(p.GetValue(a, null), p.GetValue(b, null)));
        }

        /// <summary>An object of the given DataContract type read from JSON; null when the JSON does not fit.</summary>
        public static object GetJsonObject(Type type, string json)
        {
            return type == null ? null : Utilities.Serializer.JsonSerializer.Deserialize(type, json);
        }
    }
}
