/*
 * Runs lookup queries for the services layer, with every call reading session values through to
 * FrameworkServices. BaseManagerWithSession stores nothing and resolves each property at the
 * moment it is read. BaseInternalLookupManager resolves a QueryDescriptor and adds the root key
 * columns. It then changes that descriptor in place from the request's additional parameters:
 * pagination, then the text filter, sort and JSON search. Next it runs the query and a count on
 * the same changed descriptor, and maps the rows into a LookupDTO. The filter and search
 * parameters cannot be used together: sending both raises a ConflictException.
 */
using System;
using System.Diagnostics;
using System.Globalization;
using System.Linq;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Diagnostics;
using WebApi.Shared;

namespace SolraDex.AlyCE.Services.Managers
{
    /// <summary>
    /// Every property below forwards to FrameworkServices on each get, so a value reflects the
    /// session current at the time of the call rather than when the manager was created.
    /// </summary>
    public abstract class BaseManagerWithSession : ISessionDataProvider
    {
        /// <summary>
        /// Created once for the type and shared by every derived manager.
        /// </summary>
        protected static readonly ILogManager Logger = FrameworkServices.FwLogger;

        #region ISessionDataProvider members

        public ISession Session
        {
            get { return FrameworkServices.Session; }
        }

        public IUserAccount UserAccount
        {
            get { return FrameworkServices.SessionData.UserAccount; }
        }

        public int IdAziendaCorrente
        {
            get { return FrameworkServices.SessionData.IdAziendaCorrente; }
        }

        public Shared.Contracts.DomainModel.IAziendaContract AziendaCorrente
        {
            get { return FrameworkServices.SessionData.AziendaCorrente; }
        }

        public Shared.Contracts.DomainModel.IGruppoPDCContract GruppoPianoDeiConti
        {
            get { return FrameworkServices.SessionData.GruppoPianoDeiConti; }
        }

        public Shared.Contracts.DomainModel.IParametroMagazzinoContract ParametriMagazzino
        {
            get { return FrameworkServices.SessionData.ParametriMagazzino; }
        }

        public System.Collections.Generic.IEnumerable<Shared.Contracts.DomainModel.IConfigArticoloContract> ConfigurazioniArticolo
        {
            get { return FrameworkServices.SessionData.ConfigurazioniArticolo; }
        }

        public System.Collections.Generic.IEnumerable<Shared.Contracts.DomainModel.IConfigVarianteContract> ConfigurazioniVariante
        {
            get { return FrameworkServices.SessionData.ConfigurazioniVariante; }
        }

        public Shared.Contracts.Configurations.ISessionStorage Storage
        {
            get { return FrameworkServices.SessionData.Storage; }
        }

        #endregion
    }
    /// <summary>
    /// Subclasses supply LookupName and EntityName; GetQueryDescriptor uses them to choose the
    /// descriptor, and CreateDTO uses them to name the result and find related resources.
    /// </summary>
    public abstract class BaseInternalLookupManager : BaseManagerWithSession, ILookupManager
    {
        public abstract string LookupName { get; }

        public abstract string EntityName { get; }

        /// <summary>
        /// Builds the descriptor, applies the request options to it, then runs the query and the
        /// count. Any exception raised along the way is logged, when error logging is enabled, and
        /// rethrown with its stack trace kept.
        /// </summary>
        public LookupResult Lookup(SolraDex.AlyCE.Services.Common.Params.LookupParams @params)
        {
            if (@params == null)
            {
                throw new ArgumentNullException("params");
            }
            try
            {
                // A null AdditionalParams is not checked here; the first handler then throws
                // ArgumentNullException, which the catch below logs and rethrows.
                var additionalParams = @params.AdditionalParams;

                var descriptor = GetQueryDescriptor();
                if (descriptor == null)
                {
                    // Returns an empty result without running a query. This can happen only if the
                    // query manager or an override hands back null.
                    return new LookupResult();
                }

                // For generated queries, each key column of the root is added as a hidden select
                // entry if it is missing. This keeps row keys in the result even when they are not
                // displayed. It also lets HandleSort find the key aliases, because that step
                // searches SelectList. Custom queries are left as they are.
                if (!descriptor.IsCustomQuery)
                {
                    foreach (var node in descriptor.Root.Childs.Where(p => p.IsKey))
                    {
                        if (descriptor.SelectList.Find(node) == null)
                        {
                            descriptor.SelectList.AddHidden(node);
                            if (Logger.IsDebugEnabled())
                                Logger.Debug("Added hidden node '{0}' to SelectList for lookup '{1}'", node.Alias, LookupName);
                        }
                    }
                }

                // The handlers change the descriptor before Execute, so their order matters only
                // for errors. When both filter and search are present, HandleFilter runs first and
                // is the one that throws the ConflictException.
                HandlePagination(descriptor, additionalParams);
                HandleFilter(descriptor, additionalParams);
                HandleSort(descriptor, additionalParams);
                HandleSearch(descriptor, additionalParams);

                var queryManager = FrameworkServices.QueryManager;

                var stopWatch = Stopwatch.StartNew();
                var queryResult = queryManager.Execute(descriptor);
                stopWatch.Stop();

                if (Logger.IsDebugEnabled())
                    Logger.Debug("Lookup => QueryDescriptor executed: Elapsed => '{0}'", stopWatch.Elapsed);

                stopWatch.Restart();
                // The count runs on the descriptor after the filter and search clauses were added,
                // so TotalCount covers the filtered rows, not the whole entity.
                var totalCount = queryManager.ExecuteCount(descriptor);
                stopWatch.Stop();

                if (Logger.IsDebugEnabled())
                    Logger.Debug("Lookup => QueryDescriptor.Count executed: Elapsed => '{0}'", stopWatch.Elapsed);

                // The request's "metadata" value decides whether CreateDTO also fills Meta.
                var addMetadataInfo = additionalParams.TryGetBool("metadata");

                var lookupDTO = CreateDTO(descriptor, queryResult, addMetadataInfo);
                lookupDTO.TotalCount = totalCount;

                return new LookupResult(lookupDTO);
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("Lookup => error thrown: '{0}'", ex.Message);
                    Logger.Error(ex);
                }

                throw;
            }
        }

        /// <summary>
        /// Resolution order: a named query for LookupName is tried first. With no EntityName, an
        /// entity named LookupName gets a default descriptor; if there is none, NotFoundException
        /// is thrown. With an EntityName, a named query for it is tried, and otherwise a default
        /// descriptor is generated without checking that the entity exists.
        /// </summary>
        protected virtual QueryDescriptor GetQueryDescriptor()
        {
            var metaDataRepository = FrameworkServices.DescriptorProvider;
            var queryManager = FrameworkServices.QueryManager;

            // lettura del QueryDescriptor
            var queryItem = metaDataRepository.GetQuery(LookupName);

            if (queryItem != null)
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("GetQueryDescriptor => QueryItem with LookupName '{0}' FOUND", LookupName);

                var retValue = queryManager.GetQueryDescriptor(queryItem);

                if (Logger.IsDebugEnabled())
                    Logger.Debug("GetQueryDescriptor => Specified QueryDescriptor retrieved for LookupName '{0}'", LookupName);

                return retValue;
            }

            if (string.IsNullOrEmpty(EntityName))
            {
                var entityItem = metaDataRepository.FindDescriptorsFromEntityName(LookupName);
                if (entityItem != null)
                {
                    var retValue = Query.Helpers.QueryDescriptorHelper.CreateDefaultQueryDescriptor(LookupName);

                    if (Logger.IsDebugEnabled())
                        Logger.Debug("GetQueryDescriptor => Default QueryDescriptor generated for LookupName '{0}'", LookupName);

                    return retValue;
                }

                var msg = string.Format("Lookup '{0}' not found", LookupName);
                if (Logger.IsWarnEnabled())
                    Logger.Warn(msg);

                throw new NotFoundException(msg);
            }

            queryItem = metaDataRepository.GetQuery(EntityName);
            if (queryItem != null)
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("GetQueryDescriptor => QueryItem with EntityName '{0}' FOUND", EntityName);

                var retValue = queryManager.GetQueryDescriptor(queryItem);

                if (Logger.IsDebugEnabled())
                    Logger.Debug("GetQueryDescriptor => Specified QueryDescriptor retrieved for EntityName '{0}'", EntityName);

                return retValue;
            }

            var returnValue = Query.Helpers.QueryDescriptorHelper.CreateDefaultQueryDescriptor(EntityName);

            if (Logger.IsDebugEnabled())
                Logger.Debug("GetQueryDescriptor => Default QueryDescriptor generated for EntityName '{0}'", EntityName);

            return returnValue;
        }

        private static void HandlePagination(QueryDescriptor descriptor, System.Collections.Generic.IDictionary<string, string> additionalParams)
        {
            #region argument checks
            if (descriptor == null)
            {
                throw new ArgumentNullException("descriptor");
            }

            if (additionalParams == null)
            {
                throw new ArgumentNullException("additionalParams");
            }
            #endregion

            // Negative values are clamped to 0. A page size of 0, or one above 50, then becomes
            // 50. For example, -5 becomes 0 and then 50, 120 becomes 50, and 20 stays 20. A
            // negative page number becomes 0.
            var pageSize = Math.Max(0, additionalParams.TryGetInt("pageSize"));
            var pageNumber = Math.Max(0, additionalParams.TryGetInt("pageNumber"));

            if (pageSize == 0 || pageSize > 50)
            {
                if (Logger.IsInfoEnabled())
                    Logger.Info("HandlePagination => PageSize changed from '{0}' to '{1}'", pageSize, 50);

                pageSize = 50;
            }
            if (Logger.IsDebugEnabled())
                Logger.Debug("HandlePagination => PageSize='{0}', PageNumber='{1}'", pageSize, pageNumber);

            descriptor.PageSize = pageSize;
            descriptor.PageNumber = pageNumber;
        }

        private static void HandleFilter(QueryDescriptor descriptor, System.Collections.Generic.IDictionary<string, string> additionalParams)
        {
            #region argument checks
            if (descriptor == null)
            {
                throw new ArgumentNullException("descriptor");
            }

            if (additionalParams == null)
            {
                throw new ArgumentNullException("additionalParams");
            }
            #endregion

            var filter = additionalParams.TryGet("filter");
            if (string.IsNullOrEmpty(filter))
            {
                return;
            }

            // Filter and search are exclusive; sending both is treated as a conflict rather than
            // combining them.
            if (!string.IsNullOrEmpty(additionalParams.TryGet("search")))
            {
                throw new ConflictException("both 'filter' and 'search' specified");
            }

            // The free-text filter is turned into a search group by the helper. A null or empty
            // group is only logged as a warning, so the query then runs without a filter.
            var searchGroup = Query.Helpers.QueryDescriptorHelper.CreateSearchTextFilter(descriptor, filter);
            if (searchGroup == null)
            {
                if (Logger.IsWarnEnabled())
                    Logger.Warn("HandleFilter => NULL SearchGroup created from filter '{0}'", filter);

                return;
            }

            if (searchGroup.Count == 0)
            {
                if (Logger.IsWarnEnabled())
                    Logger.Warn("HandleFilter => EMPTY SearchGroup created from filter '{0}'", filter);

                return;
            }

            WrapSearchAndAddToClauseRoot(descriptor, searchGroup);

            if (Logger.IsDebugEnabled())
                Logger.Debug("HandleFilter =>added SearchGroup '{0}' for filter '{1}'", searchGroup, filter);
        }

        private static void HandleSort(QueryDescriptor descriptor, System.Collections.Generic.IDictionary<string, string> additionalParams)
        {
            #region argument checks
            if (descriptor == null)
            {
                throw new ArgumentNullException("descriptor");
            }

            if (additionalParams == null)
            {
                throw new ArgumentNullException("additionalParams");
            }
            #endregion

            var sort = additionalParams.TryGet("sort");
            if (string.IsNullOrEmpty(sort))
            {
                return;
            }

            // The format is a comma-separated list of "alias" or "alias|direction". OrderPriority
            // is the entry's position in the split list, and skipped empty entries still use up a
            // position. For example, "Name|desc,,Code" gives Name priority 0 descending and Code
            // priority 2 ascending.
            var items = sort.Split(',');
            for (int index = 0; index < items.Length; index++)
            {
                var item = items[index];
                var alias = (item ?? String.Empty).Trim();
                if (string.IsNullOrEmpty(alias))
                {
                    continue;
                }

                OrderTypes orderType;
                var orderValueSeparatorIndex = alias.IndexOf('|');
                if (orderValueSeparatorIndex != -1)
                {
                    var orderValue = alias.Substring(orderValueSeparatorIndex + 1);
                    // The direction is matched to OrderTypes without regard to case; an unknown
                    // word makes the whole request fail with BadRequestException instead of being
                    // ignored.
                    if (!Enum.TryParse(orderValue, ignoreCase: true, result: out orderType))
                    {
                        var msg = string.Format(CultureInfo.InvariantCulture, "Ordering not valid: unknown value '{0}'", orderValue);
                        if (Logger.IsErrorEnabled())
                            Logger.Error(msg);

                        throw new BadRequestException(msg);
                    }

                    alias = alias.Substring(startIndex: 0, length: orderValueSeparatorIndex);
                }
                else
                {
                    orderType = OrderTypes.Asc;
                }

                // Aliases are compared case-sensitively. SingleOrDefault throws
                // InvalidOperationException if two select entries share the alias. An alias that
                // is not found is logged and skipped, and the remaining entries are still applied.
                var elem = descriptor.SelectList.SingleOrDefault(n => string.Equals(alias, n.Alias));
                if (elem == null)
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("Alias '{0}' not found: ordering not applied", alias);

                    continue;
                }

                elem.OrderPriority = index;
                elem.OrderType = orderType;
            }
        }

        private static void HandleSearch(QueryDescriptor descriptor, System.Collections.Generic.IDictionary<string, string> additionalParams)
        {
            #region argument checks
            if (descriptor == null)
            {
                throw new ArgumentNullException("descriptor");
            }

            if (additionalParams == null)
            {
                throw new ArgumentNullException("additionalParams");
            }
            #endregion

            var search = additionalParams.TryGet("search");
            if (string.IsNullOrEmpty(search))
            {
                return;
            }

            var filter = additionalParams.TryGet("filter");
            if (!string.IsNullOrEmpty(filter))
            {
                throw new ConflictException("both 'search' and 'filter' specified");
            }

            // The search value is JSON for a SearchGroupDTO, which is converted to the domain
            // search node only after the null and empty checks.
            var searchGroupDTO = search.FromJson<SearchGroupDTO>();
            if (searchGroupDTO == null)
            {
                if (Logger.IsWarnEnabled())
                    Logger.Warn("HandleSearch => NULL SearchGroup created from search '{0}'", search);

                return;
            }

            // Null Items counts as empty, so the search is dropped with a warning and nothing is
            // added to the query.
            if ((searchGroupDTO.Items ?? new System.Collections.Generic.List<SearchElementDTO>(capacity: 0)).Count == 0)
            {
                if (Logger.IsWarnEnabled())
                    Logger.Warn("HandleSearch => EMPTY SearchGroup created from search '{0}'", search);

                return;
            }

            var searchGroup = SearchGroupDTO.Map(searchGroupDTO);

            WrapSearchAndAddToClauseRoot(descriptor, searchGroup);

            if (Logger.IsInfoEnabled())
                Logger.Info("HandleSearch => added SearchGroup '{0}' for filter '{1}'", searchGroupDTO, filter);
        }

        /// <summary>
        /// The node is wrapped in a new SearchGroup and joined to ClauseRoot with And. Any clauses
        /// the descriptor already has are therefore kept and narrowed by the new ones, not
        /// replaced.
        /// </summary>
        private static void WrapSearchAndAddToClauseRoot(QueryDescriptor descriptor, AlyCE.Common.SearchNode filter)
        {
            #region argument checks
            if (descriptor == null)
            {
                throw new ArgumentNullException("descriptor");
            }
            if (filter == null)
            {
                throw new ArgumentNullException("filter");
            }
            #endregion

            // append filter + recalc alias
            var searchGroup = new AlyCE.Common.SearchGroup();
            searchGroup.AddSearch(filter);

            Query.Helpers.QueryDescriptorHelper.AddFilters(
                clauseGroup: descriptor.ClauseRoot,
                filters: searchGroup,
                filterType: FilterType.And);
        }

        /// <summary>
        /// The DTO is named after LookupName. Its Resources list holds the ResourceName of every
        /// IManager registered in the IoC container whose RootEntityName exactly matches
        /// EntityName, or the descriptor root's entity when EntityName is empty.
        /// </summary>
        protected virtual LookupDTO CreateDTO(QueryDescriptor descriptor, Protocol.QueryResult result, bool addMetadataInfo)
        {
            #region arguments check
            if (descriptor == null)
            {
                throw new ArgumentNullException("descriptor");
            }

            if (result == null)
            {
                throw new ArgumentNullException("result");
            }
            #endregion

            var managerRootEntityName =
                (!string.IsNullOrEmpty(EntityName)) ? EntityName : descriptor.Root.EntityName;

            var resources = AlyCE.IoC.IoCContainer.Instance.ResolveAll<IManager>()
                .Where(m => string.Equals(m.RootEntityName, managerRootEntityName))
                .Select(m => m.ResourceName)
                .ToArray();

            // The mapper gets this manager as its session data provider.
            Managers.Mappers.ILookupMapper mapper = new Managers.Mappers.LookupMapper(this);
            var mapperParams = new Managers.Mappers.LookupMapperParams(result, descriptor);

            var retValue = mapper.Map(mapperParams);
            retValue.Name = LookupName;
            retValue.Resources = resources;

            if (addMetadataInfo)
            {
                // Meta is mapped from the same parameters as the rows, and only when the caller
                // asked for it.
                retValue.Meta = mapper.MapMeta(mapperParams);
            }

            return retValue;
        }
    }
}
