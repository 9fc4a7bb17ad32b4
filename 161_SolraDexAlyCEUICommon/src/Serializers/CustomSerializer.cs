/*
 * Converts ProteoMessage objects to and from JSON for Json.NET. Reading walks the properties of
 * one JSON object and matches their names to message members without regard to case. Enums, GUIDs
 * and dates are parsed from their text, and parts that arrive as a typed array are handed to the
 * injected IPartSerializer. Writing collects the readable public properties that hold a
 * non-default value, then the non-empty parts and faults fields, all under lower-case names, into
 * a JObject that is written in one go. The same part serializer object serves both directions, so
 * the part format it writes is the one it must read back.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Reflection;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Shared.Exceptions;
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Serializers
{
    /// <summary>
    /// Serializzatore/deserializzatore per i messaggi Proteo.
    /// </summary>
    /// <remarks>
    /// 	<para>
    /// 	Questo serializzatore consente di personalizzare la serializzazione e la
    /// 	deserializzazione di oggetti Proteo.
    /// 	</para>
    /// 	<para>
    /// 	I messaggi Proteo sono serializzati in modo tale da mantenere separata l'informazione
    /// 	per i device mobile. Viene serializzata la parte comune del messaggio, mentre
    /// 	le singole parti (che nella struttura object-oriented siano nel dictionary)
    /// 	avranno i propri serializzatori.
    /// 	</para>
    /// </remarks>
    internal class CustomSerializer : JsonConverter
    {
        /// <summary>
        /// Set once by the constructor and never null. ReadJson uses it for each entry of an
        /// array-form parts value, and WriteJson uses it for each dictionary entry.
        /// </summary>
        private readonly IPartSerializer _partSerializer;

        /// <summary>
        /// Inizializza una nuova istanza della classe.
        /// </summary>
        /// <param name="partSerializer">Il serializzatore di parti del messaggio.</param>
        public CustomSerializer(IPartSerializer partSerializer)
        {
            // Rejecting a null part serializer here means the parts paths in ReadJson and
            // WriteJson never meet a null.
            if (partSerializer == null)
            {
                throw new ArgumentNullException("partSerializer");
            }

            this._partSerializer = partSerializer;
        }

        #region JsonConverter members

        public override bool CanConvert(Type objectType)
        {
            // True for ProteoMessage and any type derived from it; Json.NET handles every other
            // type without this converter.
            return typeof(ProteoMessage).IsAssignableFrom(objectType);
        }

        #endregion

        #region Private methods

        /// <summary>
        /// Determina se il campo deve o meno essere serializzato.
        /// </summary>
        /// <param name="fieldName">Il nome del campo.</param>
        /// <param name="fieldValue">Il valore del campo.</param>
        /// <returns><c>true</c> se il campo deve essere serializzato; altrimenti <c>false</c>.</returns>
        private bool CanSerializeField(string fieldName, object fieldValue)
        {
            if (string.IsNullOrEmpty(fieldName))
            {
                throw new ArgumentNullException("fieldName");
            }

            // Only the two collection fields pass, and only when they hold at least one entry;
            // every other name returns false, so WriteJson writes no other public field. The value
            // is cast to its collection type, so it must be a Dictionary<string, object> for parts
            // and a Collection<ProteoException> for faults.
            switch (fieldName)
            {
                case "parts": return ((Dictionary<string, object>)fieldValue).Count > 0;
                case "faults": return ((Collection<ProteoException>)fieldValue).Count > 0;
                default: return false;
            }
        }

        #endregion

        #region JsonConverter members

        /// <summary>
        /// Legge il valore JSON e ne esegue la deserializzazione.
        /// </summary>
        /// <param name="reader">Vedi <see cref="JsonReader"/>.</param>
        /// <param name="objectType">Il tipo dell'oggetto da deserializzare.</param>
        /// <param name="existingValue">Il valore esistente.</param>
        /// <param name="serializer">Il serializzatore JSON.</param>
        /// <returns>Un oggetto.</returns>
        public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
        {
            if (reader == null)
            {
                throw new ArgumentNullException("reader");
            }

            if (serializer == null)
            {
                throw new ArgumentNullException("serializer");
            }

            // Loads the whole JSON object at the reader's position and takes a list of its
            // properties. They are handled in document order, so for scalar members a later name
            // that differs only in case overwrites the earlier value.
            var definition = JObject.Load(reader).Properties().ToList();
            // A new ProteoMessage is built whatever objectType or existingValue are, and only the
            // members whose names appear in the JSON are set.
            var result = new ProteoMessage();

            foreach (var property in definition)
            {
                // Lower-casing makes the match case-insensitive, so "MessageType" and
                // "messagetype" reach the same case. Names with no matching case fall to the
                // default branch and are ignored.
                var propertyName = property.Name.ToLower();

                switch (propertyName)
                {
                    case "action":
                        result.Action = property.Value.ToString();
                        break;

                    case "id":
                        // new Guid throws FormatException when the text is not a GUID, and that
                        // ends the whole read.
                        result.Id = new Guid(property.Value.ToString());
                        break;

                    case "messagetype":
                        // Enum.Parse accepts a member name or a numeric string; for example, "3"
                        // gives the value 3. The result goes through Convert.ToInt32 and is cast
                        // back. Member names must match in exact case, unlike the property names,
                        // and text that matches nothing throws ArgumentException.
                        result.MessageType = (ProteoMessageType)Convert.ToInt32(Enum.Parse(typeof(ProteoMessageType), property.Value.ToString()));
                        break;

                    case "direction":
                        result.Direction = (ProteoMessageDirection)Convert.ToInt32(Enum.Parse(typeof(ProteoMessageDirection), property.Value.ToString()));
                        break;

                    case "correlationid":
                        result.CorrelationId = property.Value.ToString();
                        break;

                    case "callerid":
                        result.CallerId = property.Value.ToString();
                        break;

                    case "devicetype":
                        result.DeviceType = (ProteoDeviceType)Convert.ToInt32(Enum.Parse(typeof(ProteoDeviceType), property.Value.ToString()));
                        break;

                    case "applicationtype":
                        result.ApplicationType = (ProteoApplicationType)Convert.ToInt32(Enum.Parse(typeof(ProteoApplicationType), property.Value.ToString()));
                        break;

                    case "devicetoproteocommand":
                        result.DeviceToProteoCommand = (DeviceToProteoCommands)Convert.ToInt32(Enum.Parse(typeof(DeviceToProteoCommands), property.Value.ToString()));
                        break;

                    case "proteotodevicecommand":
                        result.ProteoToDeviceCommand = (ProteoToDeviceCommands)Convert.ToInt32(Enum.Parse(typeof(ProteoToDeviceCommands), property.Value.ToString()));
                        break;

                    case "proteotoservicecommand":
                        result.ProteoToServiceCommand = (ProteoToServiceCommands)Convert.ToInt32(Enum.Parse(typeof(ProteoToServiceCommands), property.Value.ToString()));
                        break;

                    case "servicetoproteocommand":
                        result.ServiceToProteoCommand = (ServiceToProteoCommands)Convert.ToInt32(Enum.Parse(typeof(ServiceToProteoCommands), property.Value.ToString()));
                        break;

                    case "devicetoservicecommand":
                        result.DeviceToServiceCommand = (DeviceToServiceCommands)Convert.ToInt32(Enum.Parse(typeof(DeviceToServiceCommands), property.Value.ToString()));
                        break;

                    case "servicetodevicecommand":
                        result.ServiceToDeviceCommand = (ServiceToDeviceCommands)Convert.ToInt32(Enum.Parse(typeof(ServiceToDeviceCommands), property.Value.ToString()));
                        break;

                    case "applicationtoservicecommand":
                        result.ApplicationToServiceCommand = (ApplicationToServiceCommands)Convert.ToInt32(Enum.Parse(typeof(ApplicationToServiceCommands), property.Value.ToString()));
                        break;

                    case "servicetoapplicationcommand":
                        result.ServiceToApplicationCommand = (ServiceToApplicationCommands)Convert.ToInt32(Enum.Parse(typeof(ServiceToApplicationCommands), property.Value.ToString()));
                        break;

                    case "proteotoapplicationcommand":
                        result.ProteoToApplicationCommand = (ProteoToApplicationCommands)Convert.ToInt32(Enum.Parse(typeof(ProteoToApplicationCommands), property.Value.ToString()));
                        break;

                    case "applicationtoproteocommand":
                        result.ApplicationToProteoCommand = (ApplicationToProteoCommands)Convert.ToInt32(Enum.Parse(typeof(ApplicationToProteoCommands), property.Value.ToString()));
                        break;

                    case "destination":
                        result.Destination = property.Value.ToString();
                        break;

                    case "servicename":
                        result.ServiceName = property.Value.ToString();
                        break;

                    case "serviceid":
                        result.ServiceId = property.Value.ToString();
                        break;

                    case "serviceaction":
                        result.ServiceAction = property.Value.ToString();
                        break;

                    case "servicetype":
                        result.ServiceType = (ProteoServiceType)Convert.ToInt32(Enum.Parse(typeof(ProteoServiceType), property.Value.ToString()));
                        break;

                    case "externalapplicationname":
                        result.ExternalApplicationName = property.Value.ToString();
                        break;

                    case "operationname":
                        result.OperationName = property.Value.ToString();
                        break;

                    case "eventname":
                        result.EventName = property.Value.ToString();
                        break;

                    case "processinstanceid":
                        result.ProcessInstanceId = new Guid(property.Value.ToString());
                        break;

                    case "status":
                        result.Status = property.Value.ToString();
                        break;

                    case "creationdate":
                        // String values are parsed with the current culture, so the sender's date format must match
                        // the receiver's culture settings.
                        result.CreationDate = property.Value.Type == JTokenType.Date ? (DateTime)property.Value : DateTime.Parse(property.Value.ToString());
                        break;

                    case "completiondate":
                        result.CompletionDate = property.Value.Type == JTokenType.Date ? (DateTime)property.Value : DateTime.Parse(property.Value.ToString());
                        break;

                    case "title":
                        result.Title = property.Value.ToString();
                        break;

                    case "description":
                        result.Description = property.Value.ToString();
                        break;

                    case "formfilename":
                        result.FormFilename = property.Value.ToString();
                        break;

                    case "formid":
                        result.FormId = property.Value.ToString();
                        break;

                    case "parts":
                        // Parts come in two shapes: an array of typed entries decoded by the part
                        // serializer, or a plain object whose properties become parts directly.
                        var partsArray = property.Value as JArray;
                        if (partsArray != null)
                        {
                            foreach (JObject item in partsArray)
                            {
                                // Only entries with exactly two properties are used, and the first
                                // must be named "type" in any case. For {"type": "T", "Overlay":
                                // {...}} the part key is "overlay", "T" is the type, and the JSON
                                // text of the second value goes to DeserializePart. Entries of any
                                // other shape are skipped without error.
                                if (item.Count == 2)
                                {
                                    var partType = item.Properties().ElementAtOrDefault(0);
                                    var partValue = item.Properties().ElementAtOrDefault(1);

                                    if (partType != null && partType.Name.ToLower() == "type" && partValue != null)
                                    {
                                        var name = partValue.Name.ToLower();
                                        var type = partType.Value.ToString();
                                        var value = partValue.Value.ToString();
                                        var obj = _partSerializer.DeserializePart(type, value);
                                        result.AddPart(name, obj);
                                    }
                                }
                            }
                        }
                        else
                        {
                            // In the object form, each property becomes a part keyed by its
                            // lower-cased name, and its value is converted with
                            // ToObject(typeof(object)) without the part serializer.
                            foreach (var p in ((JObject)property.Value).Properties())
                            {
                                var key = p.Name.ToLower();
                                var value = p.Value.ToObject(typeof(object));
                                result.AddPart(key, value);
                            }
                        }
                        break;

                    case "faults":
                        // Each fault entry becomes a ProteoException built from its "message"
                        // property, with null passed as the fallback; this is the shape WriteJson
                        // produces.
                        foreach (var item in (JArray)property.Value)
                        {
                            var exception = new ProteoException(
                                Utils.AsString(
                                    (JObject)item,
                                    "message",
                                    null));
                            result.Faults.Add(exception);
                        }
                        break;

                    case "programtype":
                    case "hosttype":
                        // Both names feed ProgramType, so if both are present, the one later in
                        // the JSON wins.
                        result.ProgramType = (ProteoProgramType)Convert.ToInt32(Enum.Parse(typeof(ProteoProgramType), property.Value.ToString()));
                        break;

                    default:
                        break;
                }
            }

            return result;
        }

        /// <summary>
        /// Effettua la serializzazione di un oggetto C#.
        /// </summary>
        /// <param name="writer">Vedi <see cref="JsonWriter"/>.</param>
        /// <param name="value">Il valore.</param>
        /// <param name="serializer">Il serializzatore.</param>
        public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer)
        {
            if (writer == null)
            {
                throw new ArgumentNullException("writer");
            }

            if (serializer == null)
            {
                throw new ArgumentNullException("serializer");
            }

            var result = new JObject();
            // value must be non-null here. Its runtime type drives the reflection below, so the
            // extra public properties of a subclass are written too.
            var valueType = value.GetType();

            // Serializza le proprietà (che tendenzialmente non dovrebbero essere presenti nel processo standard)
            foreach (var property in valueType.GetProperties())
            {
                if (property.CanRead)
                {
                    // Names are lower-cased, which ReadJson accepts because it matches names
                    // without regard to case.
                    var propertyName = property.Name.ToLower();
                    var propertyValue = property.GetValue(value);

                    // Nulls, enum values equal to zero, DateTime.MinValue and Guid.Empty are left
                    // out. Members at those values therefore do not appear in the output, and
                    // ReadJson leaves them as a new ProteoMessage has them.
                    if (propertyValue != null)
                    {
                        if (!((propertyValue is Enum) && (int)propertyValue == 0))
                        { 
                            if (!((propertyValue is DateTime) && (DateTime.MinValue.Equals(propertyValue))))
                            {
                                if (!((propertyValue is Guid) && (Guid.Empty.Equals(propertyValue))))
                                {
                                    // The remaining values go through the calling serializer, so
                                    // its settings and converters apply to them.
                                    result.Add(propertyName, JToken.FromObject(propertyValue, serializer));
                                }
                            }
                        }
                    }
                }
            }

            // Serializza i campi
            foreach (var field in valueType.GetFields())
            {
                // Public fields are written after the properties, and CanSerializeField limits
                // them to parts and faults that are not empty.
                var fieldName = field.Name.ToLower();
                var fieldValue = field.GetValue(value);

                if (fieldValue != null && CanSerializeField(fieldName, fieldValue))
                {
                    switch (fieldName)
                    {
                        case "parts":
                            var partsArray = new JArray();

                            foreach (var item in (Dictionary<string, object>)fieldValue)
                            {
                                // Each dictionary entry, key and value, is handed to the part
                                // serializer. The objects it returns are written as an array in
                                // dictionary enumeration order.
                                var partObject = this._partSerializer.SerializePart(item);
                                partsArray.Add(partObject);
                            }

                            result.Add(fieldName, partsArray);
                            break;

                        case "faults":
                            var faultsArray = new JArray();
                            var faults = (Collection<ProteoException>)fieldValue;

                            foreach (var item in faults)
                            {
                                // Only the message of each exception is kept, as {"message": ...},
                                // which ReadJson turns back into a ProteoException; other
                                // exception data is dropped.
                                var faultMessage = new JProperty("message", item.Message);
                                var faultObject = new JObject();
                                faultObject.Add(faultMessage);
                                faultsArray.Add(faultObject);
                            }

                            result.Add(fieldName, faultsArray);
                            break;

                        default:
                            var jToken = JToken.FromObject(fieldValue, serializer);
                            result.Add(fieldName, jToken);
                            break;
                    }
                }
            }

            // The finished object is written in one call, so nothing reaches the writer if any
            // earlier step throws.
            result.WriteTo(writer);
        }

        #endregion
    }
}
