/*
 * Turns a request's parameters into what the handlers need: a manager resolved by entity name from
 * the IoC container, a typed key built from a JSON parameter, and an azienda value read from key
 * JSON, from entity XML or from a database query. ExtractKey takes a manager such as the one
 * CreateManager returns, and uses its RootEntityName both to find the entity descriptor and to
 * form the JSON aliases. Where a parameter has a Padre variant, that variant is preferred over the
 * plain one. All methods share one static logger and write to it only after checking that the
 * level is enabled.
 */
namespace SolraDex.FenriVia.WFO.Handlers
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Data.SqlClient;
    using System.Globalization;
    using System.Linq;
    using System.Xml.Linq;
    using System.Xml.XPath;
    using Newtonsoft.Json;
    using Newtonsoft.Json.Linq;
    using SolraDex.FenriVia.WFO.Common;
    using SolraDex.FenriVia.WFO.Shared;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.IoC;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Shared.Diagnostics;

    internal static class Helper
    {
        /// <summary>
        /// Read once when the class is initialized and shared by every method.
        /// </summary>
        private static readonly ILogManager Logger = FrameworkServices.Logger;

        /// <summary>
        /// Builds the root entity's key from the JSON in chiaveEntitaPadre, or in chiaveEntita when
        /// that is absent. Throws ArgumentNullException for null inputs, ArgumentException when the
        /// parameter is missing or empty or fills no key property, and InvalidOperationException
        /// when no descriptor matches the root entity.
        /// </summary>
        internal static BaseKey ExtractKey(IRequest request, IManager manager)
        {
            if (manager == null)
            {
                throw new ArgumentNullException("manager");
            }

            if (request == null)
            {
                throw new ArgumentNullException("request");
            }

            var @params = request.Params;
            if (@params == null)
            {
                throw new ArgumentNullException("request", "request.Params null");
            }

            // Presence decides, not content: an empty chiaveEntitaPadre fails below instead of
            // falling back to chiaveEntita, unlike TryExtractAziendaFromKey.
            string paramKey = @params.ContainsKey("chiaveEntitaPadre") ?
                "chiaveEntitaPadre" :
                "chiaveEntita";
            if (!@params.ContainsKey(paramKey))
            {
                string msg = string.Format("json key '{0}' not found", paramKey);
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(msg);
                }

                throw new ArgumentException(msg, "request");
            }

            string jsonData = @params[paramKey];
            if (string.IsNullOrEmpty(jsonData))
            {
                string msg = string.Format("json key '{0}' found, but value 'null'", paramKey);
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(msg);
                }

                throw new ArgumentException(msg, "request");
            }

            string rootEntityName = manager.RootEntityName;
            IEntityDescriptor entityDescriptor = FrameworkServices.DescriptorProvider.FindDescriptorsFromRootEntityName(rootEntityName);
            if (entityDescriptor == null)
            {
                string msg = string.Format("RootEntity '{0}' not found", rootEntityName);
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("ExtractKey: '{0}'", msg);
                }

                throw new InvalidOperationException(msg);
            }

            ITypeInfoDescriptor typeKeyInfoDescriptor = entityDescriptor.TypeKeyInfoDescriptor;
            // The concrete key class comes from the descriptor. It needs a public parameterless
            // constructor for Activator.CreateInstance and must derive from BaseKey for the cast.
            Type keyType = typeKeyInfoDescriptor.Activation.ResolveType();
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug(
                    "KeyType '{0}' from RootEntityName '{1}'",
                    typeKeyInfoDescriptor.Activation.FullClassName,
                    rootEntityName);
            }

            var baseKey = (BaseKey)Activator.CreateInstance(keyType);
            // The parameter must hold a JSON object; any other JSON value makes the cast throw
            // InvalidCastException.
            var jObj = (JObject)JsonConvert.DeserializeObject(jsonData);

            // Set once any key property is found, so a key with only some of its properties filled
            // is still returned.
            bool aliasArgumentValid = false;
            foreach (IPropertyDescriptor keyPropDesc in entityDescriptor.Properties.Where(p => p.IsKey))
            {
                string keyName = keyPropDesc.PropertyName;
                // For example, root Order and key property Id give the alias Order_Id; TryGetValue
                // compares names exactly, including case.
                string alias = string.Format("{0}_{1}", rootEntityName, keyName);

                JToken val;
                if (jObj.TryGetValue(alias, out val))
                {
                    // The declared system type drives the conversion: a JSON integer, read as
                    // Int64, becomes Int32 when the domain type is System.Int32. A type name that
                    // cannot be resolved throws, and so does a value outside the target range.
                    Type keyPropType = Type.GetType(keyPropDesc.PropertyDomainInfo.SystemTypeName, throwOnError: true);
                    object keyValue = Convert.ChangeType(val.Value<object>(), keyPropType);
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug(
                            "KeyProperty '{0}' (from alias '{1}') filled with value '{2}'",
                            keyName,
                            alias,
                            keyValue);
                    }

                    baseKey.SetPropertyValue(keyName, keyValue);
                    aliasArgumentValid = true;
                }
                else if (Logger.IsWarnEnabled())
                {
                    // A missing alias only produces a warning, and the loop goes on with the
                    // remaining key properties.
                    Logger.Warn("KeyProperty '{0}' not provided from jsonData '{1}'", alias, jObj);
                }
            }

            if (aliasArgumentValid)
            {
                return baseKey;
            }

            // Reached when no alias was present, including when the descriptor marks no property
            // as a key.
            string msg2 = string.Format("invalid data '{0}': key not built", jsonData);
            if (Logger.IsErrorEnabled())
            {
                Logger.Error(msg2);
            }

            throw new ArgumentException(msg2, "request");
        }

        /// <summary>
        /// Resolves the manager registered under the name in tipoEntitaPadre, or in tipoEntita when
        /// that is absent. Throws InvalidOperationException when nothing resolves or when the
        /// manager reports a different EntityName.
        /// </summary>
        internal static IManager CreateManager(IRequest request)
        {
            if (request == null)
            {
                throw new ArgumentNullException("request");
            }

            var @params = request.Params;
            bool hasParentEntityType = @params.ContainsKey("tipoEntitaPadre");
            string entityName = Helpers.TakeParam(
                request,
                hasParentEntityType ? "tipoEntitaPadre" : "tipoEntita");
            var sw = System.Diagnostics.Stopwatch.StartNew();
            IManager manager = IoCContainer.Instance.Resolve<IManager>(entityName);
            sw.Stop();
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("IoC resolve completed: '{0}'", sw.Elapsed);
            }

            if (manager == null)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("CreateManager: 'IManager' instance not resolved");
                }

                throw new InvalidOperationException("'IManager' instance not resolved");
            }

            // object.Equals on two strings compares them ordinally and with case, so "Order" and
            // "order" count as a mismatch.
            if (!object.Equals(entityName, manager.EntityName))
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("CreateManager: 'IManager' instance not valid => expected entityName '{0}' but was '{1}'", entityName, manager.EntityName);
                }

                throw new InvalidOperationException("'IManager' instance invalid");
            }

            return manager;
        }

        /// <summary>
        /// Returns the first top-level JSON property whose name contains ditta in any case, for
        /// example Order_CodDitta, as an invariant-culture string. Here an empty chiaveEntitaPadre
        /// falls back to chiaveEntita. Returns false with a null azienda when neither parameter has
        /// a value or no property name matches.
        /// </summary>
        public static bool TryExtractAziendaFromKey(IRequest request, out string azienda)
        {
            if (request == null)
            {
                throw new ArgumentNullException("request");
            }

            if (request.Params == null)
            {
                throw new ArgumentNullException("request", "request.Params null");
            }

            string jsonData = Helpers.TakeParam(request, "chiaveEntitaPadre", mandatory: false);
            if (string.IsNullOrEmpty(jsonData))
            {
                jsonData = Helpers.TakeParam(request, "chiaveEntita", mandatory: false);
            }

            if (string.IsNullOrEmpty(jsonData))
            {
                string msg = string.Format("json key '{0}' not found", jsonData);
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn(msg);
                }

                azienda = null;
                return false;
            }

            const string diditta = "ditta";

            var obj = (JObject)JsonConvert.DeserializeObject(jsonData);
            // JObject keeps the order of the JSON text, so when several names match, the first one
            // wins.
            foreach (KeyValuePair<string, JToken> kvp in obj)
            {
                string key = kvp.Key;
                if (key.IndexOf(diditta, StringComparison.OrdinalIgnoreCase) != -1)
                {
                    JToken val = kvp.Value;
                    azienda = Convert.ToString(val.Value<object>(), CultureInfo.InvariantCulture);
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("param 'azienda' FOUND in json data '{0}' => value='{1}'", jsonData, azienda);
                    }

                    return true;
                }
            }

            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("param 'azienda' NOT FOUND in json data '{0}'", jsonData);
            }

            azienda = null;
            return false;
        }

        /// <summary>
        /// Runs the same name search as TryExtractAziendaFromKey over the elements under CHIAVE in
        /// the xmlEntita parameter. Malformed XML makes XDocument.Parse throw instead of returning
        /// false.
        /// </summary>
        public static bool TryExtractAziendaFromXml(IRequest request, out string azienda)
        {
            if (request == null)
            {
                throw new ArgumentNullException("request");
            }

            if (request.Params == null)
            {
                throw new ArgumentNullException("request", "request.Params null");
            }

            string xml = Helpers.TakeParam(request, "xmlEntita", mandatory: false);
            if (string.IsNullOrEmpty(xml))
            {
                string msg = string.Format("xml '{0}' found, but value 'null'", "xmlEntita");
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn(msg);
                }

                azienda = null;
                return false;
            }

            const string diditta = "ditta";

            var doc = XDocument.Parse(xml);
            // Only direct children of CHIAVE under a root element ENTITA are searched. The first
            // child whose local name contains ditta wins, and its Value joins all of its
            // descendant text.
            foreach (XElement xEl in doc.XPathSelectElements("/ENTITA/CHIAVE/*"))
            {
                if (xEl.Name.LocalName.IndexOf(diditta, StringComparison.OrdinalIgnoreCase) != -1)
                {
                    azienda = xEl.Value;
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("param 'azienda' FOUND in xml data '{0}' => value='{1}'", xml, azienda);
                    }

                    return true;
                }
            }

            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("param 'azienda' NOT FOUND in xml data '{0}'", xml);
            }

            azienda = null;
            return false;
        }

        /// <summary>
        /// Opens the database named by the connectionstring parameter and returns CG18_DITTA for
        /// the row keyed by the aziendaId parameter, as an invariant-culture string. Returns null
        /// when no row matches and throws ArgumentException when the column is NULL.
        /// </summary>
        public static string GetAziendaDefault(IRequest request)
        {
            if (request == null)
            {
                throw new ArgumentNullException("request");
            }

            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("Recupero azienda di default corrispondente a questa azienda polyedro");
            }

            string connectionString = Helpers.TakeParam(request, "connectionstring");
            string aziendaId = Helpers.TakeParam(request, "aziendaId");
            using (var conn = new SqlConnection(connectionString))
            {
                conn.Open();
                using (var cmd = conn.CreateCommand())
                {
                    cmd.CommandText = "SELECT CG18_DITTA FROM CG18_ANADITTABASE WHERE CG18_IDPOLYEDRO=@pDittaPoly";
                    // The id is bound as a string parameter, not placed into the SQL text.
                    cmd.Parameters.AddWithValue("pDittaPoly", aziendaId);
                    using (var dr = cmd.ExecuteReader())
                    {
                        // The loop body always returns or throws, so only the first row is read
                        // and any further matching rows are ignored.
                        while (dr.Read())
                        {
                            if (dr.IsDBNull(0))
                            {
                                throw new ArgumentException(string.Format("Azienda polyedro {0} non ha corrispondenza tra le aziende di Alyante.", aziendaId));
                            }

                            // The column has to come back as a decimal, or GetDecimal throws
                            // InvalidCastException; a value of 12 becomes "12".
                            string azi = Convert.ToString(dr.GetDecimal(0), CultureInfo.InvariantCulture);
                            if (Logger.IsDebugEnabled())
                            {
                                Logger.Debug("param 'azienda' FOUND in CG18_ANADITTABASE for CG18_IDPOLYEDRO '{0}' => value='{1}'", aziendaId, azi);
                            }

                            return azi;
                        }
                    }
                }
            }

            // Reached only when the query returns no rows.
            return null;
        }
    }
}
