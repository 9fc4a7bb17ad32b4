/*
 * Converts Proteo messages to and from JSON with Json.NET and reads process start requests.
 * Serialize and Deserialize both write or expect an embedded type name on every object and leave
 * null values out; when a part serializer is supplied, the dynamic contract resolver takes part in
 * the conversion. On the read side the nested binder lets the JSON name only message types and
 * generic collections made of them. DeserializeStartProcessInfo parses a plain JSON object by
 * hand, pulling a layout flag out of the process name and the operation id out of the optional
 * arguments.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Globalization;
using System.Linq;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Newtonsoft.Json.Serialization;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Shared.Messages;
using Formatting = Newtonsoft.Json.Formatting;

namespace SolraDex.AlyCE.UI.Common.Serializers
{
    public static class ProteoMessageSerializer
    {
        /// <summary>
        /// Deserializza un messaggio JSON in un oggetto di tipo <see cref="ProteoMessage"/>.
        /// </summary>
        /// <param name="msg">il messsaggio JSON.</param>
        /// <param name="partSerializer">serializzatore per oggetti su parti.</param>
        /// <returns>il messaggio deserializzato.</returns>
        public static ProteoMessage Deserialize(string msg, IPartSerializer partSerializer)
        {
            // An empty string is refused the same way as null, with an ArgumentNullException.
            if (string.IsNullOrEmpty(msg)) 
            {
                throw new ArgumentNullException("msg");
            }

            // TypeNameHandling.All makes the JSON's type names choose the concrete types, so the
            // binder below gates which types may be created.
            JsonSerializerSettings settings = new JsonSerializerSettings
            {
                NullValueHandling = NullValueHandling.Ignore,
                ReferenceLoopHandling = ReferenceLoopHandling.Ignore,
                TypeNameHandling = TypeNameHandling.All,
                TypeNameAssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple,
                SerializationBinder = new ProteoMessageBinder(),
            };
            // The part serializer is optional here; without it the default contract resolver
            // handles every type.
            if(partSerializer != null)
            {
                settings.ContractResolver = new DynamicContractResolver(partSerializer);
            }
            return JsonConvert.DeserializeObject<ProteoMessage>(msg, settings);
        }

        /// <summary>
        /// Deserializza un messaggio JSON in un oggetto di tipo <see cref="StartProcessInfo"/>.
        /// </summary>
        /// <param name="msg">messaggio JSON.</param>
        /// <returns>informazioni di avvio processo.</returns>
        public static StartProcessInfo DeserializeStartProcessInfo(string msg)
        {
            if (string.IsNullOrEmpty(msg))
            {
                throw new ArgumentNullException("msg");
            }

            return DeserializeStartProcessInfo(JObject.Parse(msg));
        }

        /// <summary>
        /// Deserializza un oggetto Json in un oggetto di tipo <see cref="StartProcessInfo"/>.
        /// </summary>
        /// <param name="jo"></param>
        /// <returns></returns>
        private static StartProcessInfo DeserializeStartProcessInfo(JObject jo)
        {
            if(jo == null)
            {
                throw new ArgumentNullException("jo");
            }

            string processname = jo.AsString("processname", null);
            if(string.IsNullOrEmpty(processname))
            {
                throw new ArgumentException("processname null", "jo");
            }

            bool nextLayout = false;
            // A third comma-separated segment equal to "NextLayout" after trimming sets the flag
            // and is removed. For example "A.B, Asm, NextLayout" gives the flag true and the name
            // "A.B, Asm"; any fourth or later segment is dropped as well.
            string[] parts = processname.Split(',');
            if (parts.Length > 2)
            {
                nextLayout = string.Equals("NextLayout", parts[2].Trim());
                processname = string.Join(",", parts.Take(2));
            }

            bool modal = jo.AsBool("modal", false);
            string optionalargs = jo.AsString("optionalargs", null);
            string appCode = jo.AsString("appcode", null);
            // When idvocets is absent the id stays 0; when present its value is read as text and
            // must parse as an invariant-culture integer, or int.Parse throws.
            int idVocetp = 0;
            JToken jt;
            if(jo.TryGetValue("idvocets", out jt))
            {
                string temp = jt.Value<string>();
                idVocetp = int.Parse(temp, NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture);
            }

            // deserializza e ricava l'identificativo dell'operazione da optionalargs
            System.Collections.Generic.IDictionary<string, string> realOptionalArgs;
            // optionalargs is itself a JSON string holding a flat string-to-string object; missing
            // or empty yields an empty dictionary.
            if (!string.IsNullOrEmpty(optionalargs))
            {
                realOptionalArgs = Utils.FromJSON<System.Collections.Generic.IDictionary<string, string>>(optionalargs);
            }
            else
            {
                realOptionalArgs = new System.Collections.Generic.Dictionary<string, string>();
            }

            string operationId = null;
            // The opid entry is moved out of the arguments into OperationId. For example
            // {"opid":"7","x":"1"} gives OperationId "7" and leaves only x in OptionalArgs.
            if (realOptionalArgs.ContainsKey("opid"))
            {
                operationId = realOptionalArgs["opid"];
                realOptionalArgs.Remove("opid");
            }

            return new StartProcessInfo
            {
                ProcessName = processname,
                Modal = modal,
                OperationId = operationId,
                OptionalArgs = realOptionalArgs,
                AppCode = appCode,
                IdVoceTS = idVocetp,
                NextLayout = nextLayout
            };
        }

        /// <summary>
        /// Serializza un messaggi proteo in formato Json.
        /// </summary>
        /// <param name="msg">il messaggio da serializzare.</param>
        /// <param name="partSerializer">serializzatore di parti.</param>
        /// <returns>rappresentazione testuale del messaggio proteo serializzato.</returns>
        public static string Serialize(ProteoMessage msg, IPartSerializer partSerializer)
        {
            if (msg == null) 
            {
                throw new ArgumentNullException("msg");
            }

            // Unlike Deserialize, serialization requires a part serializer, because it always
            // builds the dynamic contract resolver.
            if(partSerializer == null)
            {
                throw new ArgumentNullException("partSerializer");
            }

            JsonSerializerSettings settings = new JsonSerializerSettings
                {
                    NullValueHandling = NullValueHandling.Ignore,
                    ReferenceLoopHandling = ReferenceLoopHandling.Ignore,
                    TypeNameHandling = TypeNameHandling.All,
                    TypeNameAssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple,
                    ContractResolver = new DynamicContractResolver(partSerializer)
                };
            // Formatting.None keeps the whole message on one line, and the appended
            // Environment.NewLine terminates it.
            string rawMsg = JsonConvert.SerializeObject(msg, Formatting.None, settings);
            return string.Concat(rawMsg, System.Environment.NewLine);
        }

        /// <summary>
        /// Risolve i nomi di tipo di un messaggio JSON ammettendo solo i tipi dei messaggi Proteo e
        /// le collezioni che li contengono.
        /// </summary>
        private sealed class ProteoMessageBinder : DefaultSerializationBinder
        {
            /// <summary>
            /// The base binder resolves the name first; a resolved type outside the allowed set
            /// makes deserialization fail with a JsonSerializationException naming the type.
            /// </summary>
            public override Type BindToType(string assemblyName, string typeName)
            {
                Type type = base.BindToType(assemblyName, typeName);
                if (!IsMessageType(type))
                {
                    throw new JsonSerializationException(string.Format("Tipo non ammesso nel messaggio: {0}", typeName));
                }

                return type;
            }

            private static bool IsMessageType(Type type)
            {
                // A generic type is accepted only when its definition is Dictionary, List or
                // Collection and every type argument passes the same check recursively. For
                // example List<string> passes, while Dictionary<string, int> fails because int is
                // neither string, object nor from the message assembly.
                if (type.IsGenericType)
                {
                    Type definition = type.GetGenericTypeDefinition();
                    return (definition == typeof(Dictionary<,>) || definition == typeof(List<>) || definition == typeof(Collection<>))
                        && type.GetGenericArguments().All(IsMessageType);
                }

                // Non-generic types pass only as string, object or a type declared in the assembly
                // that holds ProteoMessage; arrays and other framework types fail.
                return type == typeof(string) || type == typeof(object) || type.Assembly == typeof(ProteoMessage).Assembly;
            }
        }
    }
}
