/*
 * Provides a base manager that declares three application events, routes incoming events by name
 * to overridable handlers, and gives subclasses helpers for changing entities and raising
 * enterprise events. ApplyXmlChangesOnEntity walks a dictionary of alias-to-string values and
 * resolves each alias through the query descriptor for EntityName. It converts each string to the
 * target property type with en-US culture and writes it onto the entity or onto one of its
 * navigation-property entities, returning the entries it could not place. SaveResponse publishes
 * serialized data as a WFO component setting and reads it back to get its Id. It passes that Id to
 * ActivateEnterpriseEvent, which runs a stored procedure and reports success when the procedure
 * returns zero. The default handlers mostly validate and log at debug level, so subclasses
 * override them to act.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;
using Newtonsoft.Json;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Annotations;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.FenriVia.WFO.Common;

namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// Classe base per il manager che supporta WFO e CO, con gli eventi applicativi supportati di Alyante
    /// </summary>
    public abstract class BaseWithEventsManager : BaseManager
    {
        #region Public

        /// <summary>
        /// Gets the application events.
        /// </summary>
        /// <returns></returns>
        public override IEnumerable<ApplicationEvent> GetApplicationEvents()
        {
            // The list is rebuilt on each call, and HandleEvent dispatches a wider set of event
            // names than the three declared here.
            var events = new List<ApplicationEvent>
                {
                    new ApplicationEvent("crea", EntityName),
                    new ApplicationEvent("aggiorna", EntityName),
                    new ApplicationEvent("approvazione", EntityName)
                };
            return events;
        }

        /// <summary>
        /// Handles the event.
        /// </summary>
        /// <param name="eventName">Name of the event.</param>
        /// <param name="entity">The entity.</param>
        /// <param name="jsonModifiedProperties">The json modified properties.</param>
        /// <param name="azione">Azione con la quale viene catturato l'evento Gestionale.</param>
        /// <param name="actionParams">I parametri da passare al metodo di Esegui</param>
        /// <exception cref="System.NotImplementedException">When the event is not supported.</exception>
        public override void HandleEvent(string eventName, XDocument entity, string jsonModifiedProperties, string azione, IDictionary<string, object> actionParams)
        {
            // Names are matched by exact, case-sensitive comparison; any other name, including
            // null, falls to HandleOtherEvents, which throws NotImplementedException unless a
            // subclass overrides it.
            switch (eventName)
            {
                case "crea":
                    HandleCrea();
                    break;

                case "aggiorna":
                    HandleAggiorna(entity, jsonModifiedProperties);
                    break;

                // Both outcomes share one handler, so approval and rejection reach it with the
                // same entity and JSON and are not told apart here.
                case "approva":
                case "rifiuta":
                    HandleApprova(entity, jsonModifiedProperties);
                    break;

                case "errore":
                    HandleErrore();
                    break;

                // This is the only branch that uses azione and actionParams; the other handlers
                // ignore them.
                case "esegui":
                    HandleEsegui(azione, entity, actionParams);
                    break;

                default:
                    HandleOtherEvents(eventName, entity, jsonModifiedProperties);
                    break;
            }
        }

        /// <summary>
        /// Handles the crea.
        /// </summary>
        protected virtual void HandleCrea()
        {
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("HandleCrea");
            }
        }

        /// <summary>
        /// Handles the update.
        /// </summary>
        /// <param name="xml">The XML.</param>
        /// <param name="jsonModifiedProperties">The json modified properties.</param>
        /// <exception cref="System.ArgumentNullException">xml
        /// or
        /// jsonModifiedProperties</exception>
        protected virtual void HandleAggiorna(XDocument xml, string jsonModifiedProperties)
        {
            // Both checks run before any logging, so an update whose modified-properties JSON is
            // null or an empty string is rejected with ArgumentNullException rather than treated
            // as a no-op.
            if (xml == null)
            {
                throw new ArgumentNullException("xml");
            }
            if (string.IsNullOrEmpty(jsonModifiedProperties))
            {
                throw new ArgumentNullException("jsonModifiedProperties");
            }

            // Checking the level first avoids serializing the whole XML document when debug
            // logging is off.
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("HandleAggiorna entity: {0}, jsonModifiedProperties: {1}", xml.ToStringWithDeclaration(), jsonModifiedProperties);
            }
        }

        /// <summary>
        /// Handles the approva.
        /// </summary>
        /// <param name="entity">The entity.</param>
        /// <param name="jsonModifiedProperties">The json modified properties.</param>
        protected virtual void HandleApprova(XDocument entity, string jsonModifiedProperties)
        {
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("HandleApprova entity: {0}, jsonModifiedProperties: {1}", entity.ToStringWithDeclaration(), jsonModifiedProperties);
            }

            // After its own logging, approval reuses the update path, so the same null and empty
            // checks apply and an override of HandleAggiorna also runs for approve and reject.
            HandleAggiorna(entity, jsonModifiedProperties);
        }

        /// <summary>
        /// Handles the event errore.
        /// </summary>
        protected virtual void HandleErrore()
        {
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("HandleErrore");
            }
        }

        /// <summary>
        /// Handles the una azione custom da esegure.
        /// </summary>
        /// <param name="azione">The azione.</param>
        /// <param name="entity">The entity.</param>
        /// <param name="actionParams">The action params.</param>
        protected virtual void HandleEsegui(string azione, XDocument entity, IDictionary<string, object> actionParams)
        {
            if (Logger.IsDebugEnabled())
            {
                // Parameters are flattened into key: value pairs, each followed by a separator;
                // for example, a=1 and b=x become "a: 1, b: x, ". A null dictionary yields an
                // empty list.
                var paramList = new System.Text.StringBuilder();
                if (actionParams != null)
                {
                    foreach (var param in actionParams)
                    {
                        paramList.Append(string.Format("{0}: {1}, ", param.Key, param.Value));
                    }
                }

                Logger.Debug("HandleEsegui azione {0} entity {1}, parametri {2}", azione, entity.ToStringWithDeclaration(), paramList.ToString());
            }
        }

        /// <summary>
        /// Handles the other events that are not supported.
        /// </summary>
        /// <param name="eventName">Name of the event.</param>
        /// <param name="entity">The entity.</param>
        /// <param name="jsonModifiedProperties">The json modified properties.</param>
        protected virtual void HandleOtherEvents(string eventName, XDocument entity, string jsonModifiedProperties)
        {
            // Subclasses override this to accept extra event names; the message includes the
            // concrete type name so the rejecting manager can be identified.
            throw new NotImplementedException(string.Format("Il manager {0} non supporta l'evento {1}", GetType().Name, eventName));
        }

        /// <summary>
        /// Activates the enterprise event.
        /// </summary>
        /// <param name="idRisorsa">The identifier risorsa.</param>
        /// <returns>
        ///   <c>true</c> if the stored procedure returns zero, <c>false</c> otherwise.
        /// </returns>
        protected bool ActivateEnterpriseEvent(int idRisorsa)
        {
            // The wrapped connection is disposed at the end of the block, and the command runs on
            // it with the current session's company and user.
            using (var wrappedConnection = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var cmd = wrappedConnection.Connection.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.CommandText = "SPFW_AttivaEventoGestionale";
                IDbDataParameter param = cmd.CreateParameter();
                param.ParameterName = "@CodDitta";
                // CompanyCode is parsed as a decimal with the current culture, so a non-numeric
                // code throws FormatException before the procedure runs.
                param.Value = decimal.Parse(ServerSession.Current.UserConfiguration.CompanyCode);
                cmd.Parameters.Add(param);

                param = cmd.CreateParameter();
                param.ParameterName = "@IdAttivita";
                param.Value = 92; // id attività 
                cmd.Parameters.Add(param);

                param = cmd.CreateParameter();
                param.ParameterName = "@IdUtente";
                param.Value = ServerSession.Current.UserAccount.UserId;
                cmd.Parameters.Add(param);

                param = cmd.CreateParameter();
                param.ParameterName = "@Params";
                // For idRisorsa 15, the string sent is <ARG01=15/>.
                param.Value = string.Format("<ARG01={0}/>", idRisorsa);
                cmd.Parameters.Add(param);

                param = cmd.CreateParameter();
                // The return-value parameter is read only after ExecuteNonQuery; zero maps to true
                // and any other code maps to false.
                param.ParameterName = "@RETURN_VALUE";
                param.DbType = DbType.Int32;
                param.Direction = ParameterDirection.ReturnValue;

                cmd.Parameters.Add(param);
                cmd.ExecuteNonQuery();
                var ret = Convert.ToInt32(param.Value);
                return ret == 0;
            }
        }

        /// <summary>
        /// Applies the xml changes on entity.
        /// </summary>
        /// <param name="values">The values.</param>
        /// <param name="entity">The entity.</param>
        /// <returns>Gli attributi o proprietà a cui non è stata applicata alcuna modifica sull'entity.</returns>
        protected IDictionary<string, string> ApplyXmlChangesOnEntity(IDictionary<string, string> values, BaseEntity entity)
        {
            //// Inserito per motivi di Thread-Safety
            QueryDescriptor queryDescriptor = GetQueryDescriptor(EntityName);

            // Collects the skipped entries, keeping the key and value exactly as received.
            IDictionary<string, string> unappliedChanges = new Dictionary<string, string>();
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("Start applying changes");
            }

            foreach (var modifier in values)
            {
                // Keys are aliases looked up in the query descriptor; an alias with no node, or
                // one containing StatoAttualeCO_Guid, is not applied and is returned to the
                // caller.
                var node = queryDescriptor.GetNode(modifier.Key);
                if (node == null || modifier.Key.Contains("StatoAttualeCO_Guid"))
                {
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("Impossibile trovare il nodo con alias {0} nel query descriptor di questo manager {1}", modifier.Key, GetType().Name);
                    }

                    unappliedChanges.Add(modifier);
                    continue;
                }

                // A value containing a brace is read as a JSON object of strings for a
                // multi-select relation. The second underscore-separated segment of the key names
                // the principal navigation property, so the key X_Rel_Y gives Rel.
                if (modifier.Value.Contains('{'))
                {
                    //// Gestire le multiselect dove le XProps sono dentro le GE di relazione
                    var deserializedValues = JsonConvert.DeserializeObject<Dictionary<string, string>>(modifier.Value);
                    var navigationPropertyName = modifier.Key.Split('_')[1];

                    //// cerchiamo la relazione grazie alla chiave composta nome Manager + Chiave, 
                    var relation = entity.CurrentEntityDescriptor.ExternalRelations.Single(r => r.PrincipalNavigationPropertyName.Equals(navigationPropertyName));
                    foreach (var deserializedValue in deserializedValues)
                    {
                        object score = deserializedValue.Value;
                        // The text after the last underscore in each inner key names a dependent
                        // property. Its position in DependentAssociationProperties selects the
                        // principal property at the same index, so the two lists are paired by
                        // order. Single throws when zero or several properties match.
                        var dependentAssociationPropertyName = deserializedValue.Key.Substring(deserializedValue.Key.LastIndexOf('_') + 1);
                        var dependentProperty = relation.DependentAssociationProperties.Single(p => p.PropertyName.Equals(dependentAssociationPropertyName));
                        var indexArray = relation.DependentAssociationProperties.ToList().IndexOf(dependentProperty);
                        var relationProperty = relation.PrincipalAssociationProperties.ElementAt(indexArray);
                        // Only principal properties that are not alphanumeric are written;
                        // alphanumeric ones are skipped without being added to the unapplied
                        // changes.
                        if (relationProperty.PropertyDomainInfo.GEType != FormatTypeEnum.AlphaNumeric)
                        {
                            var propertyInformation = entity.GetType().GetProperty(relationProperty.PropertyName, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic);
                            if (propertyInformation == null)
                            {
                                throw new ArgumentException(string.Format("Proprietà {0} non trovata nell'entità {1}", relationProperty.PropertyName, entity.CurrentEntityDescriptor.EntityName));
                            }
                        
                            if (!string.IsNullOrEmpty(score.ToString()))
                            {
                                // Conversion uses en-US, so decimals must use a dot. A nullable
                                // target is converted to its underlying type, and an empty string
                                // becomes null.
                                score = Convert.ChangeType(score, GetNullableInfo(propertyInformation.PropertyType), CultureInfo.CreateSpecificCulture("en-US"));
                            }
                            else
                            {
                                score = null;
                            }

                            entity.SetPropertyValue(relationProperty.PropertyName, score);
                        }
                    }

                    // The whole JSON entry is consumed here and never reaches the scalar path
                    // below.
                    continue;
                }

                object value = modifier.Value;
                // An empty string clears the property by setting it to null, which also skips type
                // conversion.
                if (string.Equals(string.Empty, value.ToString()))
                {
                    value = null;
                }

                // A key with exactly one underscore targets the root entity. With more
                // underscores, its second segment names a navigation property whose entity
                // receives the value: A_B is a main property, while A_Rel_B writes to the entity
                // held in Rel.
                var isMainProperty = modifier.Key.Count(s => s.Equals('_')) == 1;
                var entityName = string.Empty;
                if (!isMainProperty)
                {
                    entityName = modifier.Key.Split('_')[1];
                }

                //// see if need special behaviour (like datetime)
                if (value != null)
                {
                    PropertyInfo propertyInformation = null;
                    if (isMainProperty)
                    {
                        propertyInformation = entity.GetType().GetProperty(node.PropertyName, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic);
                    }
                    else
                    {
                        // Reflection runs on the runtime type of the related entity, so that
                        // navigation property must already hold a non-null object.
                        propertyInformation = entity.GetPropertyValue(entityName).GetType().GetProperty(node.PropertyName, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic);
                    }

                    if (propertyInformation == null)
                    {
                        throw new ArgumentException(string.Format("Proprietà {0} non trovata nell'entità {1}", node.PropertyName, entity.CurrentEntityDescriptor.EntityName));
                    }

                    // Any type whose full name contains DateTime, including a nullable DateTime,
                    // expects the value as an eight-digit yyyyMMdd string; other layouts throw
                    // FormatException.
                    if (propertyInformation.PropertyType.FullName.Contains("DateTime"))
                    {
                        if (value != null)
                        {
                            value = DateTime.ParseExact(value.ToString(), "yyyyMMdd", CultureInfo.CreateSpecificCulture("en-US"));
                        }

                        var t = GetNullableInfo(propertyInformation.PropertyType);
                        value = Convert.ChangeType(value, t);
                    }
                    else
                    {
                        // Other types go through Convert.ChangeType with en-US, so "1.5" becomes
                        // one and a half for a decimal target. A nullable target is converted to
                        // its underlying type, and the boxed result is then assigned to the
                        // nullable property.
                        var provider = CultureInfo.CreateSpecificCulture("en-US");
                        var t = GetNullableInfo(propertyInformation.PropertyType);
                        value = Convert.ChangeType(value, t, provider);
                    }
                }

                // The value, possibly null, is written through the entity's own setter helper
                // rather than through the PropertyInfo found above.
                if (isMainProperty)
                {
                    entity.SetPropertyValue(node.PropertyName, value);
                }
                else
                {
                    var submittedEntity = (IGetSetPropertyValue)entity.GetPropertyValue(entityName);
                    submittedEntity.SetPropertyValue(node.PropertyName, value);
                }
            }

            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("End applying changes.\nStart publishing...");
            }

            return unappliedChanges;
        }

        /// <summary>
        /// Unwraps Nullable&lt;T&gt; to T because Convert.ChangeType cannot convert to a nullable
        /// type; every other type, including reference types, is returned unchanged.
        /// </summary>
        private Type GetNullableInfo(Type type)
        {
            if (type == null)
            {
                throw new ArgumentNullException("type");
            }

            return type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nullable<>)
                     ? Nullable.GetUnderlyingType(type)
                     : type;
        }

        /// <summary>
        /// Saves the browser response descriptor.
        /// </summary>
        /// <param name="entity">The entity for WFO event catched.</param>
        /// <param name="actionName">The action name.</param>
        /// <param name="serializedData">The serialized data.</param>
        protected void SaveResponse(System.Xml.Linq.XDocument entity, string actionName, string serializedData)
        {
            // The context name joins EntityName and esegui, so all of a manager's responses share
            // one settings context and are told apart by the action name used as item name.
            var filter = new ComponentSettingsBaseSearchDescriptor
            {
                ComponentName = "WFO",
                ContextName = string.Format("{0}_{1}", EntityName, "esegui")
            };

            IComponentSettingsItemDescriptor browserConfiguration = new ComponentSettingsItemDescriptor
            {
                ComponentName = filter.ComponentName,
                ContextName = filter.ContextName,
                ItemName = actionName,
                SerializedData = serializedData
            };

            var provider = (IFullDescriptorProvider)FrameworkServices.DescriptorProvider;
            // The setting is published and then fetched back with the same filter and action name
            // to get its Id, which becomes the ARG01 argument of the enterprise event.
            provider.PublishComponentSettings(browserConfiguration, true);

            browserConfiguration = provider.GetComponentSettings(filter, actionName);
            var result = ActivateEnterpriseEvent(browserConfiguration.Id);
            // A failed activation is only logged; the published setting stays in place and no
            // exception reaches the caller.
            if (!result)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("Non è stato possibile attivare l'evento gestionale per esegui WFO");
                }
            }
        }

        #endregion
    }
}
