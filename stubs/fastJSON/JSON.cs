// Stand-in for the fastJSON package, which no registry serves. It holds only the members that
// 022_EsbServiceCore calls (JSON.ToJSON, JSON.ToDynamic, JSON.Parameters, NamingConvention)
// and hands the work on to Newtonsoft.Json.
using System;
using System.Collections.Generic;
using System.Dynamic;
using System.Reflection;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using Newtonsoft.Json.Linq;
using Newtonsoft.Json.Serialization;

namespace fastJSON
{
    /// <summary>How property names are written by JSON.ToJSON.</summary>
    public enum NamingConvention
    {
        /// <summary>"UserIdTP" is written "userIdTP".</summary>
        LowerCamel,
        /// <summary>"UserIdTP" is written "user_id_tp".</summary>
        LowerCaseUnderscore
    }

    /// <summary>Settings shared by every call of JSON (one static instance, JSON.Parameters).</summary>
    public sealed class JSONParameters
    {
        /// <summary>Writes the "$type" of each object.</summary>
        public bool UseExtensions = true;
        /// <summary>Writes enums as their numbers instead of their names.</summary>
        public bool UseValuesOfEnums = false;
        /// <summary>Writes properties that have no public setter.</summary>
        public bool ShowReadOnlyProperties = false;
        public NamingConvention NamingConvention = NamingConvention.LowerCamel;
    }

    public static class JSON
    {
        public static JSONParameters Parameters = new JSONParameters();

        public static string ToJSON(object obj)
        {
            var p = Parameters;
            var settings = new JsonSerializerSettings
            {
                ContractResolver = new Resolver(p),
                TypeNameHandling = p.UseExtensions ? TypeNameHandling.Objects : TypeNameHandling.None,
                DateFormatHandling = DateFormatHandling.IsoDateFormat,
            };
            if (!p.UseValuesOfEnums) settings.Converters.Add(new StringEnumConverter());
            return JsonConvert.SerializeObject(obj, settings);
        }

        /// <summary>
        /// Parses JSON into a dynamic object: members are looked up by name without regard to case,
        /// a missing member reads as null, numbers come back as long or double, dates stay strings.
        /// </summary>
        public static dynamic ToDynamic(string json)
        {
            using (var reader = new JsonTextReader(new System.IO.StringReader(json)) { DateParseHandling = DateParseHandling.None })
            {
                return ToValue(JToken.ReadFrom(reader));
            }
        }

        private static object ToValue(JToken token)
        {
            switch (token.Type)
            {
                case JTokenType.Object:
                    var d = new DynamicJson();
                    foreach (var prop in ((JObject)token).Properties()) d.Values[prop.Name] = ToValue(prop.Value);
                    return d;
                case JTokenType.Array:
                    var list = new List<object>();
                    foreach (var item in token) list.Add(ToValue(item));
                    return list;
                case JTokenType.Null:
                case JTokenType.Undefined:
                    return null;
                default:
                    return ((JValue)token).Value;
            }
        }

        internal static string ConvertName(string name, NamingConvention convention)
        {
            if (string.IsNullOrEmpty(name)) return name;
            if (convention == NamingConvention.LowerCamel)
                return char.ToLowerInvariant(name[0]) + name.Substring(1);

            var sb = new StringBuilder();
            for (int i = 0; i < name.Length; i++)
            {
                char c = name[i];
                if (char.IsUpper(c) && i > 0)
                {
                    char prev = name[i - 1];
                    bool nextLower = i + 1 < name.Length && char.IsLower(name[i + 1]);
                    if (char.IsLower(prev) || char.IsDigit(prev) || (char.IsUpper(prev) && nextLower))
                        if (prev != '_') sb.Append('_');
                }
                sb.Append(char.ToLowerInvariant(c));
            }
            return sb.ToString();
        }

        private sealed class Resolver : DefaultContractResolver
        {
            private readonly JSONParameters _p;
            public Resolver(JSONParameters p) { _p = p; }

            protected override string ResolvePropertyName(string propertyName)
            {
                return ConvertName(propertyName, _p.NamingConvention);
            }

            // Dictionary keys are data and are written as they are.
            protected override string ResolveDictionaryKey(string dictionaryKey) { return dictionaryKey; }

            protected override JsonProperty CreateProperty(MemberInfo member, MemberSerialization memberSerialization)
            {
                var prop = base.CreateProperty(member, memberSerialization);
                var pi = member as PropertyInfo;
                if (!_p.ShowReadOnlyProperties && pi != null && pi.GetSetMethod(false) == null)
                    prop.ShouldSerialize = o => false;
                return prop;
            }
        }
    }

    /// <summary>An object read by JSON.ToDynamic.</summary>
    public sealed class DynamicJson : DynamicObject
    {
        internal readonly Dictionary<string, object> Values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        public override bool TryGetMember(GetMemberBinder binder, out object result)
        {
            Values.TryGetValue(binder.Name, out result);
            return true;
        }

        public override bool TryGetIndex(GetIndexBinder binder, object[] indexes, out object result)
        {
            result = null;
            if (indexes.Length == 1 && indexes[0] is string key) Values.TryGetValue(key, out result);
            return true;
        }

        public override IEnumerable<string> GetDynamicMemberNames() { return Values.Keys; }
    }
}
