/*
 * Converts render actions between JSON and VBRenderAction objects. On the way in, the action name
 * decides where the attributes come from: the attributes object for "upd", the param object for
 * "event", nothing for "querydata". Any other action is refused. InternalDeserializeProperties
 * then flattens those attributes into plain dictionaries, lists and scalar values before they are
 * stored on the action. On the way out, the fixed fields go to top-level properties, and the
 * attributes are placed under "attributes", under "p", or partly lifted to "parameters", depending
 * on the action and sub-command.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.UI.Common.Serializers
{
    /// <summary>
    /// Serializzatore per componenti <see cref="VBRenderAction"/>.
    /// </summary>
    public static class VBRenderActionSerializer
    {
        #region fields

        private static readonly ILogManager Logger = SolraDex.AlyCE.Services.FrameworkServices.Logger;
        #endregion

        #region public methods

        /// <summary>
        /// Deserializza un oggetto A5O in JSON in un oggetto di tipo <see cref="VBRenderAction"/>.
        /// </summary>
        /// <param name="json">il testo JSON rappresentante il messaggio A5O.</param>
        /// <returns>la deserializzazione dell'oggetto A5O in memoria.</returns>
        public static VBRenderAction DeserializeVBRenderAction(string json)
        {
            if (string.IsNullOrEmpty(json))
            {
                throw new ArgumentNullException("json");
            }

            return DeserializeVBRenderAction(JObject.Parse(json));
        }

        /// <summary>
        /// Recursively turns JSON properties into CLR values: objects become Dictionary&lt;string,
        /// object&gt;, arrays become List&lt;object&gt;, scalars become their raw value. For
        /// example {"x":1,"y":[2,{"z":3}]} gives x=1L and y=[2L, {z=3L}], since Json.NET reads
        /// integers as Int64.
        /// </summary>
        private static void InternalDeserializeProperties(IEnumerable<JProperty> properties, IDictionary<string, object> collector)
        {
            if(properties == null)
            {
                throw new ArgumentNullException("properties");
            }

            foreach (var prop in properties)
            {
                string k = prop.Name;
                JObject jprop = prop.Value as JObject;
                if (jprop != null)
                {
                    IDictionary<string, object> desc = new Dictionary<string, object>();
                    InternalDeserializeProperties(jprop.Properties(), desc);
                    collector.Add(k, desc);
                }
                else
                {
                    // Inside an array only objects and scalar values are kept; a nested array is
                    // neither, so it is skipped.
                    if (prop.Value is JArray)
                    {
                        JArray value = (JArray)prop.Value;
                        IList<object> list = new List<object>();
                        foreach (var v in value)
                        {
                            JObject jsubprop = v as JObject;
                            if (jsubprop != null)
                            {
                                IDictionary<string, object> desc = new Dictionary<string, object>();
                                InternalDeserializeProperties(jsubprop.Properties(), desc);
                                list.Add(desc);
                            }
                            else
                            {
                                JValue jv = v as JValue;
                                if (jv != null)
                                {
                                    var val = jv.Value;
                                    list.Add(val);
                                }
                                else
                                {
                                    // Skipped tokens are only reported, and only when warning
                                    // logging is enabled, so data can be lost without an error.
                                    if (Logger.IsWarnEnabled()) 
                                    {
                                        Logger.Warn("Array.Token ignored: {0}", v);
                                    }
                                }
                            }
                        }
                        collector.Add(k, list);
                    }
                    else 
                    {
                        // Any other token is taken as a scalar; a JSON null gives a null attribute
                        // value.
                        JValue jv = prop.Value.Value<JValue>();
                        collector.Add(k, jv.Value);
                    }
                }
            }
        }

        /// <summary>
        /// Deserializza un oggetto JSON in un'azione di renderizzazione VB.
        /// </summary>
        /// <param name="jo">l'oggetto JSON da deserializzare.</param>
        /// <returns>il rendering action ottenuto dalla deserializzazione.</returns>
        public static VBRenderAction DeserializeVBRenderAction(JObject jo)
        {
            // control
            var wha = new VBRenderAction(jo.AsString("control"))
            {
                // action
                Action = jo.AsString("action"),

                // auto-ack
                Ack = jo.AsBool("ack"),
            };

            JObject attributes;
            // For "upd" the attributes object is required; without it the cast yields null and
            // reading its properties below throws.
            if (string.Equals("upd", wha.Action))
            {
                attributes = (JObject)jo["attributes"];

                // op
                JProperty opProp = jo.Property("op");
                // When op is true, op and opid are copied into the attributes so they reach the
                // action like any other attribute; if the attributes already hold either key,
                // JObject.Add throws.
                if (opProp != null && opProp.Value.Value<bool>())
                {
                    JProperty opidProp = jo.Property("opid");
                    if (opidProp == null)
                    {
                        throw new InvalidOperationException("expected key 'opid' not found");
                    }
                    // put "op" and "opid" in attributes
                    attributes.Add(opProp);
                    attributes.Add(opidProp);
                }
            }
            else if (string.Equals("event", wha.Action))
            {
                // For "event", missing or non-object param gives no attributes, and the event name
                // becomes the action's Type.
                attributes = jo["param"] as JObject;
                if (attributes == null)
                {
                    attributes = new JObject();
                }
                wha.Type = jo.AsString("event");
            }
            else if (string.Equals("querydata", wha.Action))
            {
                attributes = new JObject();
            }
            else
            {
                // Only the three action names above are accepted; matching is case-sensitive.
                throw new NotImplementedException(string.Format("action unhandled: {0}", wha.Action));
            }

            IDictionary<string, object> realPars = new Dictionary<string, object>();
            // The flattened values are copied to the action one key at a time, so the action
            // receives CLR values rather than JSON tokens.
            InternalDeserializeProperties(attributes.Properties(), realPars);

            foreach (var key in realPars.Keys)
            {
                wha.SetAttribute(key, realPars[key]);
            }

            return wha;
        }

        /// <summary>
        /// Serializza l'azione di rendering VB in JSON.
        /// </summary>
        /// <param name="part">l'azione di rendering da serializzare.</param>
        /// <returns>la serializzazione dell'azione di rendering in formato JSON.</returns>
        public static JObject SerializeVBRenderAction(KeyValuePair<string, object> part)
        {
            // Only the pair's value is used; a null value or any other type fails the type test
            // and is rejected.
            if (!(part.Value is VBRenderAction))
            {
                throw new ArgumentException("Impossibile serializzare oggetti di tipo diverso da VBRenderAction");
            }

            var wHA = (VBRenderAction)part.Value;

            // The action's Control goes out under the name "handle".
            JObject result = new JObject
            {
                new JProperty("action", wHA.Action),
                new JProperty("handle", wHA.Control),
            };

            // Optional fields are written only when present: parent when non-empty, and type, sub
            // and value when non-null.
            if (!string.IsNullOrEmpty(wHA.Parent))
            {
                result.Add(new JProperty("parent", wHA.Parent));
            }
            if (wHA.Type != null)
            {
                result.Add(new JProperty("type", wHA.Type));
            }
            if (wHA.SubExecute != null)
            {
                result.Add(new JProperty("sub", wHA.SubExecute));
            }
            if (wHA.Value != null)
            {
                result.Add(new JProperty("value", wHA.Value));
            }
                
            // An action without attributes ends here, with no attributes, p or parameters
            // property.
            if(!wHA.Keys().Any())
            {
                return result;
            }

            var attribsJo = new JObject();
            foreach (string attribName in wHA.Keys())
            {
                var obj = wHA.GetAttribute(attribName);
                // Each attribute is converted with JToken.FromObject; a null attribute becomes a
                // JSON null.
                var attributeValue = obj == null ? null : JToken.FromObject(obj);

                var current = new JProperty(attribName, attributeValue);
                attribsJo.Add(current);
            }

            if (string.Equals("execute", wHA.Action))
            {
                // For "execute" with sub "showmenu", the parameters attribute is lifted to a
                // top-level "parameters" property, and the rest go under "attributes". If there is
                // no parameters attribute, "parameters" is written as null.
                if (string.Equals("showmenu", wHA.SubExecute))
                {
                    result.Add(new JProperty("parameters", attribsJo["parameters"]));
                    attribsJo.Remove("parameters");
                    SetAttributesAsDefault(attribsJo, result);
                }
                else
                {
                    // Other execute sub-commands carry all their attributes under the short name
                    // "p".
                    var attributes = JToken.FromObject(attribsJo);
                    var jp = new JProperty("p", attributes);
                    result.Add(jp);
                }
            }
            else
            {
                // Every action other than "execute" carries its attributes under "attributes".
                SetAttributesAsDefault(attribsJo, result);
            }

            return result;
        }

        private static void SetAttributesAsDefault(JObject attribs, JObject msg)
        {
            var attributes = JToken.FromObject(attribs);
            var jp = new JProperty("attributes", attributes);
            msg.Add(jp);
        }
        #endregion
    }
}
