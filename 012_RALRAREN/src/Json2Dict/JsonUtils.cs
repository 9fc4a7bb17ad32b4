/*
 * Flattens JSON array elements into one dictionary each, keyed by the leaf's path below the
 * element with dots turned into underscores. Json2Dict reads the elements under the root's first
 * property. Json2DictBundle finds the top-level "invoices" property and passes it to Json2Dict.
 * Json2DictBundle2 wraps a bare property fragment in braces first. Each element is walked by the
 * recursive getValues.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
namespace Json2Dict
{
    public class JsonUtils
    {
        /// <summary>
        /// A root that is not a JSON object, or has no first property, yields an empty list; any
        /// later properties are ignored.
        /// </summary>
        public static List<Dictionary<string, object>> Json2Dict(string json)
        {   List<Dictionary<string, object>> ret = new List<Dictionary<string, object>>();
            JObject jo = JsonConvert.DeserializeObject(json) as JObject;
            if (jo != null && jo.First != null && jo.First.HasValues)
            {
                IJEnumerable<JToken> values = jo.First.Values();
                foreach (JToken value in values)
                {
                    string key = "";
                    // For {"invoices":[{"a":1,"b":{"c":2}}]} the element path is invoices[0], so
                    // stripping invoices[0]_ gives the node keys a and b_c.
                    string rootKey = value.Path + "_";
                    Dictionary<string, object> node = new Dictionary<string, object>();
                    foreach (var child in value.Children())
                    {
                        getValues(rootKey, child, ref key, ref node);
                    }
                    ret.Add(node);
                }

            }           
            return ret;
        }

        public static List<Dictionary<string, object>> Json2DictBundle(string json)
        {   List<Dictionary<string, object>> ret = new List<Dictionary<string, object>>();
            JObject jo = JsonConvert.DeserializeObject(json) as JObject;
            if (jo == null)
                return ret;
            foreach (var child in jo.Children())
            {
                // child.ToString() gives the "invoices": [...] text, which the braces turn back
                // into an object; if the property is absent, the list stays empty.
                if(child.Path == "invoices")
                  ret = Json2Dict("{"+child.ToString()+"}");
            }
            return ret;
        }

        public static List<Dictionary<string, object>> Json2DictBundle2(string json)
        {
            List<Dictionary<string, object>> ret = new List<Dictionary<string, object>>();
            // Expects a fragment such as "invoices": [...] with no braces; after wrapping, it
            // follows the same steps as Json2Dict.
            JObject jo = JsonConvert.DeserializeObject("{"+json+"}") as JObject;
            if (jo != null && jo.First != null && jo.First.HasValues)
            {
                IJEnumerable<JToken> values = jo.First.Values();
                foreach (JToken value in values)
                {
                    string key = "";
                    string rootKey = value.Path + "_";
                    Dictionary<string, object> node = new Dictionary<string, object>();
                    foreach (var child in value.Children())
                    {
                        getValues(rootKey, child, ref key, ref node);
                    }
                    ret.Add(node);
                }
            }
            return ret;
        }


        private static void getValues(string rootKey, JToken parent, ref string key, ref Dictionary<string, object> list)
        {
            if (parent.Children().Count() > 0)
            {
                foreach (var item in parent.Children())
                {
                    key = item.Path.Replace(".", "_") ?? "";
                    getValues(rootKey,item, ref key, ref list);
                }
            }
            else
            {
                // Dictionary.Add throws if two paths flatten to one key. An empty object or array
                // is stored as an enumerable of its values, not a scalar.
                if (parent is JValue)
                    list.Add(key.Replace(rootKey, ""), (parent as JValue).Value);
                else
                    list.Add(key.Replace(rootKey, ""), parent.Values());
            }
        }
    }
}
