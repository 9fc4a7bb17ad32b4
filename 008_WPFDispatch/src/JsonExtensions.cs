/*
 * Searches a JSON tree depth-first and calls an action for each property whose name matches
 * exactly, at any nesting depth inside objects and arrays.
 */
using System;
using Newtonsoft.Json.Linq;

namespace WPF_Dispatch
{
    public static class JsonExtensions
    {
        public static void FindTokens(this JToken containerToken, string name, Action<JProperty> actionCall)
        {
            // A null action makes the whole call a no-op.
            if (actionCall != null) findTokens(containerToken, name, actionCall);
        }

        static void findTokens(JToken containerToken, string name, Action<JProperty> ac)
        {
            // Scalar tokens match neither branch and end the recursion.
            if (containerToken.Type == JTokenType.Object)
            {
                foreach (JProperty child in containerToken.Children<JProperty>())
                {
                    if (child.Name == name)
                    {
                        ac(child);
                    }
                    // The search also descends into a matching property's value, so nested
                    // properties with the same name are reported too, outer before inner.
                    findTokens(child.Value, name, ac);
                }
            }
            else if (containerToken.Type == JTokenType.Array)
            {
                foreach (JToken child in containerToken.Children())
                {
                    findTokens(child, name, ac);
                }
            }
        }
    }
}
