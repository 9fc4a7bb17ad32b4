/*
 * Applies a per-session company value to keys and to searches. It checks each property of the
 * named entity for which AziendaCorrentePolicyHelper reports a session company. The key overload
 * verifies the key value for that property and fills it in when it is zero. The search overload
 * appends an equality filter on that property. An entity unknown to the descriptor provider raises
 * ArgumentException after an error log.
 */
namespace SolraDex.AlyCE.Biz.Policies
{
    #region Using Directives

    using System;

    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Diagnostics;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.MetaData.Helpers;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Shared.Diagnostics;

    #endregion

    internal class AziendaCorrenteBizPolicy : IBizPolicy
    {
        #region Fields

        protected static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

        #endregion

        #region Public Methods

        public void Apply(string entityName, BaseKey key)
        {
            // A null or empty name, or a null key, leaves the key untouched and returns silently.
            if (string.IsNullOrEmpty(entityName))
            {
                return;
            }

            if (key == null)
            {
                return;
            }

            IEntityDescriptor entity = FrameworkServices.DescriptorProvider.FindDescriptorsFromEntityName(entityName);
            if (entity == null)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("ExcludeDataAziendaCorrenteBizPolicy error: Entity '{0}' not found", entityName);
                }

                throw new ArgumentException(string.Format("Expected entity not found: {0}", entityName), "entityName");
            }

            foreach (IPropertyDescriptor prop in entity.Properties)
            {
                int aziendaCorrente;
                if (AziendaCorrentePolicyHelper.TryGetAziendaCorrenteFromSession(
                    prop, out aziendaCorrente))
                {
                    // Type.GetType is told to throw when the system type name cannot be resolved,
                    // and it matches case-sensitively.
                    var type = Type.GetType(prop.PropertyDomainInfo.SystemTypeName, true, false);
                    var propertyName = prop.PropertyName;

                    // Zero and the company are both converted to the property's type, so
                    // object.Equals compares boxed values of the same type. A key value held in
                    // another numeric type matches neither and throws. Example with company 5: a
                    // key of 0 becomes 5, a key of 5 stays, and a key of 7 raises
                    // InvalidOperationException.
                    object defValue = Convert.ChangeType(0, type);
                    object keyValue = key.GetPropertyValue(propertyName);
                    object aziendaValue = Convert.ChangeType(aziendaCorrente, type);

                    bool isDefValueKey = Equals(keyValue, defValue);
                    bool isAziendaValueKey = Equals(keyValue, aziendaValue);
                    if (!isDefValueKey && !isAziendaValueKey)
                    {
                        if (Logger.IsErrorEnabled())
                        {
                            Logger.Error("ExcludeDataAziendaCorrenteBizPolicy error: invalid key value '{0}' for property '{1}'", keyValue, propertyName);
                        }

                        throw new InvalidOperationException(string.Format("Invalid value for property '{0}': {1}",  propertyName, keyValue));
                    }

                    if (isDefValueKey)
                    {
                        key.SetPropertyValue(propertyName, aziendaValue);
                    }
                }
            }
        }

        public void Apply(SimpleSearchRequestInfo info)
        {
            if (info == null)
            {
                return;
            }

            string entitySetName = info.EntitySetName;
            // Drops the last three characters of EntitySetName to get the entity name, so a
            // ten-character set name gives its first seven. A name shorter than three characters
            // makes Substring throw.
            string entityName = entitySetName.Substring(0, entitySetName.Length - 3);
            IEntityDescriptor entity = FrameworkServices.DescriptorProvider.FindDescriptorsFromEntityName(entityName);
            if (entity == null)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("ExcludeDataAziendaCorrenteBizPolicy error: Entity '{0}' (from EntitySetName '{1}') not found", entityName, entitySetName);
                }

                throw new ArgumentException(string.Format("Expected entity not found: {0}", entityName), "info");
            }

            foreach (IPropertyDescriptor prop in entity.Properties)
            {
                int aziendaCorrente;
                if (AziendaCorrentePolicyHelper.TryGetAziendaCorrenteFromSession(
                    prop, out aziendaCorrente))
                {
                    // Each matching property adds one And condition, so two such properties give
                    // two equality filters with the same company value.
                    info.Expression.AddSearch(
                        SearchLogicalOperators.And,
                        prop.PropertyName,
                        SearchComparer.Equals,
                        aziendaCorrente);

                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("Filter 'Company={0}' added: {1}", aziendaCorrente, info);
                    }
                }
            }
        }
        #endregion
    }
}
