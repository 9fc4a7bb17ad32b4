/*
 * Defines a generic base for resource managers that serve get-by-id, search, validate, property
 * validation, create, update and delete requests against one root entity type and its DTO type.
 * Each public operation resolves a business object by the name RootEntityName + "Biz" and builds
 * the entity key, either from the request id and extra parameters or from the incoming DTO. It
 * then reads the entity through the biz and maps between entity and DTO with AutoMapper, wrapped
 * in extender hooks looked up per call from the concrete manager type. Outcomes come from the
 * boolean results of the biz calls together with the error messages collected in the shared
 * Session message bag: success, error messages, or thrown 404, 409 or 500 exceptions. Update and
 * Delete can retry once with the warning codes from the "force" parameter. Every public operation
 * logs any exception and rethrows it unchanged.
 */
namespace SolraDex.AlyCE.Services.Managers
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;
    using System.Diagnostics;
    using System.Linq;
    using System.Reflection;
    using AutoMapper;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Messages;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Common.DTO;
    using SolraDex.AlyCE.Services.Common.Exceptions;
    using SolraDex.AlyCE.Services.Common.Extension;
    using SolraDex.AlyCE.Services.Common.Params;
    using SolraDex.AlyCE.Services.Common.Results;
    using SolraDex.AlyCE.Services.Managers.Extension;
    using SolraDex.AlyCE.Services.Managers.Services;
    using SolraDex.AlyCE.Shared;
    using SolraDex.AlyCE.Shared.Diagnostics;
    using WebApi.Shared;

    /// <summary>
    /// Concrete managers supply RootEntityName and may override the virtual hooks (mapping, key,
    /// read, search, validate, publish, delete) to change one step without rewriting the request
    /// flow. TDTO must be a class with a parameterless constructor so the DTO utilities and
    /// AutoMapper can instantiate it.
    /// </summary>
    public abstract class BaseManager<TDTO> : BaseManagerWithSession,
                                              IManager,
                                              IWithTransactionManagement
        where TDTO : class, IDTO, new()
    {
        /// <summary>
        /// Drives every descriptor lookup and the naming conventions below, for example "Order"
        /// resolves the biz "OrderBiz" and the search set "OrderSet".
        /// </summary>
        public abstract string RootEntityName { get; }
        /// <summary>
        /// Removes every occurrence of "Manager" from the runtime type name, so a concrete class
        /// "OrderManager" yields "Order" and derived names follow the subclass, not this base
        /// class.
        /// </summary>
        public virtual string ResourceName { get { return GetType().Name.Replace("Manager", string.Empty); } }
        /// <summary>
        /// Names the single key property that the request id fills in MapRootEntityKey, and the
        /// property read back as the resource id after Create.
        /// </summary>
        protected virtual string RootEntityIdKey
        {
            get
            {
                // Key properties whose domain format is Company are excluded because they are
                // always filled from the current company, not from the request. For keys
                // {CompanyId (Company), Number} only "Number" remains and is returned.
                var pds = FrameworkServices.DescriptorProvider.FindDescriptorsFromRootEntityName(RootEntityName).Properties
                                           .Where(p => p.IsKey)
                                           .Where(p => p.PropertyDomainInfo.GEType != FormatTypeEnum.Company)
                                           .ToList();

                // Any count other than exactly one, including zero, falls through to the
                // exception, so entities with composite non-company keys must override this
                // property.
                if (pds.Count == 1)
                    return pds.Single().PropertyName;

                var message = string.Format("More than a single 'NOT FormatTypeEnum.Company' property found! Consider override 'RootEntityIdKey' in '{0}' returning ONLY ONE of the following properties: '{1}'",
                    this.GetType().Name,
                    string.Join(",", pds.Select(p => p.PropertyName)));

                if (Logger.IsErrorEnabled()) Logger.Error(message);

                throw new InvalidOperationException(message);
            }
        }

        /// <summary>
        /// Explicit implementation so the flag is only reachable through the interface; null means
        /// "not set", and CreateBiz copies it to the biz only when it has a value.
        /// </summary>
        bool? IWithTransactionManagement.CheckExternalTransaction { get; set; }

        #region › Creazione

        /// <summary>
        /// Defaults to false; subclasses override it to report that the request needs this support
        /// for the given context and parameters.
        /// </summary>
        public virtual bool ComSupportRequired(RequestContext context, IDictionary<string, object> @params)
        {
            return false;
        }

        public void Initialize(RequestContext context)
        {
            var session = this.Session;
        }

        /// <summary>
        /// Turns a raw request body into the typed DTO, parsing it as XML when asXml is true; the
        /// interface overload forwards here so subclasses can override the typed version.
        /// </summary>
        IDTO IManager.MapDTO(string body, bool asXml) { return this.MapDTO(body, asXml); }
        protected virtual TDTO MapDTO(string body, bool asXml)
        {
            return DTOUtils.Map<TDTO>(body, asXml);
        }

        IDTO IManager.MapDTO(IEntity entity)
        {
            // The cast means an IEntity that is not a BaseEntity raises InvalidCastException
            // before any mapping hook runs.
            return this.MapDTO((BaseEntity)entity);
        }
        /// <summary>
        /// Wraps the mapping with extender callbacks: OnItemMappingToDTO sees the entity and a null
        /// DTO, then MapDTOImplementation runs, then OnItemMappedToDTO sees both. Subclasses change
        /// the mapping by overriding MapDTOImplementation so the hooks still fire.
        /// </summary>
        protected TDTO MapDTO(BaseEntity entity)
        {
            // A fresh extender executor is created on every call, keyed on the concrete manager
            // type, so extenders registered for that type apply; inside Search this happens once
            // per result row.
            var dtoExtender = ((IWebApiExtensionEngine)new WebApiExtensionEngine()).CreateExtender<MapperExtendersExecutor<TDTO>, IMapperExtender<TDTO>, TDTO>(GetType());
            dtoExtender.OnItemMappingToDTO(new MapperExtenderArgs<IEntity, TDTO>(entity, null));

            var dto = this.MapDTOImplementation(entity);

            dtoExtender.OnItemMappedToDTO(new MapperExtenderArgs<IEntity, TDTO>(entity, dto));
            return dto;
        }

        protected virtual TDTO MapDTOImplementation(BaseEntity entity)
        {
            // A null entity yields a null DTO, and OnItemMappedToDTO is still raised with that
            // null.
            if (entity == null)
                return null;

            return Mapper.Map<TDTO>(entity);
        }

        /// <summary>
        /// Casts both arguments, so a DTO of another type or a non-BaseEntity entity throws
        /// InvalidCastException.
        /// </summary>
        IEntity IManager.MapEntity(IDTO dto, IEntity existingEntity) { return this.MapEntity((TDTO)dto, (BaseEntity)existingEntity); }
        /// <summary>
        /// Same hook pattern as MapDTO but toward the entity: OnItemMappingToEntity gets the
        /// existing entity and the DTO, OnItemMappedToEntity gets the mapped result. Callers always
        /// reassign their entity variable to the returned value.
        /// </summary>
        protected BaseEntity MapEntity(TDTO dto, BaseEntity existingEntity)
        {
            var dtoExtender = ((IWebApiExtensionEngine)new WebApiExtensionEngine()).CreateExtender<MapperExtendersExecutor<TDTO>, IMapperExtender<TDTO>, TDTO>(GetType());
            var args = new MapperExtenderArgs<IEntity, TDTO>(existingEntity, dto);
            dtoExtender.OnItemMappingToEntity(args);

            var entity = this.MapEntityImplementation(dto, existingEntity);

            dtoExtender.OnItemMappedToEntity(new MapperExtenderArgs<IEntity, TDTO>(entity, dto));
            return entity;
        }
        /// <summary>
        /// Both arguments are required; AutoMapper's Map(source, destination) writes the DTO values
        /// onto the existing entity and returns that destination.
        /// </summary>
        protected virtual BaseEntity MapEntityImplementation(TDTO dto, BaseEntity existingEntity)
        {
            if (dto == null) throw new ArgumentNullException("dto");
            if (existingEntity == null) throw new ArgumentNullException("existingEntity");

            return Mapper.Map(dto, existingEntity);
        }

        /// <summary>
        /// Defaults to no exclusions; overrides list entity key property names, compared
        /// case-insensitively, that MapRootEntityKey must neither fill nor require.
        /// </summary>
        protected virtual IEnumerable<string> IgnoredKeyProperties()
        {
            yield break;
        }

        /// <summary>
        /// The ignore list is materialised once, but the descriptor query is deferred, so the
        /// filter and its debug logging run again on every enumeration by the caller.
        /// </summary>
        private IEnumerable<IPropertyDescriptor> GetKeyPropertyDescriptors()
        {
            var ignored = this.IgnoredKeyProperties().ToList();

            return FrameworkServices.DescriptorProvider.FindDescriptorsFromRootEntityName(RootEntityName)
                                    .Properties
                                    .Where(p => p.IsKey)
                                    .Where(p =>
                                    {
                                        var entityPropertyName = p.PropertyName;
                                        if (!ignored.Any(s => string.Equals(entityPropertyName, s, StringComparison.OrdinalIgnoreCase)))
                                            return true;

                                        if (Logger.IsDebugEnabled())
                                            Logger.Debug("MapRootEntityKey: key property '{0}' ignored", entityPropertyName);
                                        return false;
                                    });
        }

        /// <summary>
        /// Builds the key from a URL-style id plus extra named values. For each non-ignored key
        /// property: Company-typed ones take IdAziendaCorrente, the RootEntityIdKey property takes
        /// id, and any other takes the additional parameter named like its DTO property. Example:
        /// keys {CompanyId, Series, Number}, RootEntityIdKey "Number", id "42", additionalParams
        /// {"Series": "A"} give Number = 42 after conversion to Int32, Series = "A", CompanyId =
        /// current company.
        /// </summary>
        protected internal virtual BaseKey MapRootEntityKey(IBiz biz, string id, IDictionary<string, string> additionalParams)
        {
            if (biz == null) throw new ArgumentNullException("biz");
            // An empty id throws ArgumentNullException, not BadRequestException, so it surfaces as
            // an unhandled error rather than a 400.
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException("id");
            // A null dictionary is treated as empty, so a required extra key yields a
            // BadRequestException instead of a NullReferenceException.
            if (additionalParams == null) additionalParams = new Dictionary<string, string>();

            var key = biz.CreateKey();

            foreach (var pd in GetKeyPropertyDescriptors())
            {
                var entityPropertyName = pd.PropertyName;
                var propertyDomainInfo = pd.PropertyDomainInfo;

                object value;
                if (propertyDomainInfo.GEType != FormatTypeEnum.Company)
                {
                    #region entity property != companyId

                    // RootEntityIdKey is re-evaluated for each property, repeating its descriptor
                    // query and throwing if the entity does not have exactly one non-company key.
                    if (string.Equals(RootEntityIdKey, entityPropertyName))
                    {
                        #region entity property = root entity id key

                        value = id;
                        if (Logger.IsDebugEnabled())
                            Logger.Debug("MapRootEntityKey: key property '{0}' filled with 'id' value '{1}'", entityPropertyName, id);

                        #endregion
                    }
                    else
                    {
                        #region entity property != root entity id key

                        // A key property with no matching DTO property is skipped and left at
                        // whatever value CreateKey gave it, instead of being required from the
                        // caller.
                        var dtoProperty = DTOUtils.GetDTOProperty<TDTO>(entityPropertyName);
                        if (dtoProperty == null)
                        {
                            if (Logger.IsDebugEnabled())
                                Logger.Debug("MapRootEntityKey: key property '{0}' not mapped to DTO property", entityPropertyName);
                            continue;
                        }
                        var dtoPropertyName = dtoProperty.Name;

                        // Parameters are looked up by the DTO property name, not the entity name;
                        // a pair whose Key is null or empty is treated as "not supplied" and
                        // rejected with a 400.
                        var param = additionalParams.TryPair(dtoPropertyName);
                        if (string.IsNullOrEmpty(param.Key))
                        {
                            var message = string.Format("key property '{0}' not specified", entityPropertyName);
                            if (Logger.IsErrorEnabled())
                                Logger.Error("MapRootEntityKey: '{0}'", message);
                            throw new BadRequestException(message);
                        }

                        value = param.Value;
                        if (Logger.IsDebugEnabled())
                            Logger.Debug("MapRootEntityKey: key property '{0}' filled with '{1}' value '{2}'", entityPropertyName, dtoPropertyName, id);

                        #endregion
                    }

                    #endregion
                }
                else
                {
                    #region entity property == companyId

                    value = IdAziendaCorrente;

                    #endregion
                }

                // The descriptor's type name must resolve or Type.GetType throws;
                // Convert.ChangeType then throws FormatException for text such as "abc" into
                // Int32, and InvalidCastException for a null into a value type.
                var dstType = Type.GetType(propertyDomainInfo.SystemTypeName, true);
                var dstValue = Convert.ChangeType(value, dstType);
                key.SetPropertyValue(entityPropertyName, dstValue);
            }

            return key;
        }

        /// <summary>
        /// DTO-based variant used by Validate, Create and Update: every non-company key value is
        /// read from the DTO property mapped to it, with no special case for RootEntityIdKey.
        /// Unmapped key properties are skipped with a warning rather than a debug entry.
        /// </summary>
        private BaseKey MapRootEntityKey(IBiz biz, TDTO dto)
        {
            if (biz == null) throw new ArgumentNullException("biz");
            if (dto == null) throw new ArgumentNullException("dto");

            var key = biz.CreateKey();

            foreach (var pd in GetKeyPropertyDescriptors())
            {
                var entityPropertyName = pd.PropertyName;
                var propertyDomainInfo = pd.PropertyDomainInfo;

                object value;
                if (propertyDomainInfo.GEType != FormatTypeEnum.Company)
                {
                    #region entity property != companyId

                    var dtoProperty = DTOUtils.GetDTOProperty<TDTO>(entityPropertyName);
                    if (dtoProperty == null)
                    {
                        if (Logger.IsWarnEnabled())
                            Logger.Warn("MapRootEntityKey: key property '{0}' not mapped to DTO property", entityPropertyName);
                        continue;
                    }

                    // A null DTO value reaches Convert.ChangeType below, which fails for
                    // value-typed keys as described in the id-based overload.
                    value = DTOUtils.GetPropertyValue(dto, dtoProperty.Name);

                    #endregion
                }
                else
                {
                    #region entity property == companyId

                    value = IdAziendaCorrente;

                    #endregion
                }

                var dstType = Type.GetType(propertyDomainInfo.SystemTypeName, true);
                var dstValue = Convert.ChangeType(value, dstType);
                key.SetPropertyValue(entityPropertyName, dstValue);
            }

            return key;
        }

        /// <summary>
        /// Resolves the biz by convention name through BizFactory, for example "Order" becomes
        /// "OrderBiz".
        /// </summary>
        protected internal virtual IBiz CreateBiz(RequestContext context)
        {
            var bf = new BizFactory();
            var biz = bf.CreateBiz(this.RootEntityName + "Biz");

            var withTransaction = (IWithTransactionManagement)this;
            // The flag is forwarded only when set; the cast then requires the biz to implement
            // IWithTransactionManagement or InvalidCastException is thrown.
            if (withTransaction.CheckExternalTransaction.HasValue)
                ((IWithTransactionManagement)biz).CheckExternalTransaction = withTransaction.CheckExternalTransaction;

            return biz;
        }

        #endregion

        #region › GetById

        /// <summary>
        /// Builds the key from the id and additional parameters, reads through GetByKey and maps
        /// the result to a DTO through the extender-wrapped MapDTO.
        /// </summary>
        public GetByIdResult GetById(GetByIdParams @params)
        {
            if (@params == null) throw new ArgumentNullException("params");

            try
            {
                #region operazione

                var id = @params.Id;
                var additionalParams = @params.AdditionalParams;

                var biz = this.CreateBiz(RequestContext.Read);
                var key = this.MapRootEntityKey(biz, id, additionalParams);
                if (Logger.IsDebugEnabled()) Logger.Debug("BaseManager.GetById => RootEntityKey: '{0}'", key);

                var entity = this.GetByKey(biz, key);
                if (Logger.IsDebugEnabled()) Logger.Debug("BaseManager.GetById => RootEntity: '{0}'", entity);

                #endregion

                // A missing entity returns a result with no DTO instead of throwing, so the caller
                // decides how absence is reported.
                if (entity == null)
                    return new GetByIdResult();

                var dto = this.MapDTO(entity);
                if (Logger.IsDebugEnabled()) Logger.Debug("BaseManager.GetById => DTO: '{0}'", dto);

                return new GetByIdResult(dto);
            }
            catch (Exception ex)
            {
                // Logging is conditional, and the bare throw rethrows the same exception with its
                // stack trace.
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("BaseManager.GetById => error thrown: '{0}'", ex.Message);
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Override point for how the root entity is read; the default delegates directly to the
        /// biz.
        /// </summary>
        protected internal virtual BaseEntity GetByKey(IBiz biz, BaseKey key)
        {
            if (biz == null) throw new ArgumentNullException("biz");
            if (key == null) throw new ArgumentNullException("key");

            return biz.Read(key);
        }

        #endregion

        #region › Query

        /// <summary>
        /// Validates and renames the search criteria from DTO names to entity names, builds the
        /// request info, applies paging and ordering, runs the biz search and maps each entity back
        /// to a DTO.
        /// </summary>
        public SearchResult Search(SearchParams @params)
        {
            if (@params == null) throw new ArgumentNullException("params");

            try
            {
                var biz = CreateBiz(RequestContext.Search);

                #region validations

                #region common validations

                // The renames below are applied to the items of this clone, not through
                // @params.SearchDTO itself.
                var searchDto = (SearchGroupDTO)@params.SearchDTO.Clone();
                // Null items become an empty list, which skips validation and later produces an
                // unfiltered search.
                var criteri = searchDto.Items ?? new List<SearchElementDTO>(0);
                foreach (var dto in criteri)
                {
                    var dtoPropertyName = dto.PropertyName;
                    // An unmapped DTO property aborts with a 400; the thrown exception carries no
                    // text, the explanation goes only to the log.
                    var entityProperty = DTOUtils.GetEntityProperty<TDTO>(dtoPropertyName);
                    if (entityProperty == null)
                    {
                        var message = string.Format("dto property '{0}' not mapped to any entity property", dtoPropertyName);
                        if (Logger.IsErrorEnabled()) Logger.Error("BaseManager.Search => {0}", message);
                        throw new BadRequestException();
                    }

                    var entityPropertyType = entityProperty.PropertyType;

                    // Criteria mapped to a navigation property (an entity-typed property) are
                    // rejected, so filters can address only scalar properties of the root entity.
                    if (typeof(IEntity).IsAssignableFrom(entityPropertyType))
                    {
                        var message = string.Format("dto property '{0}' not mapped to a non-root entity property", dtoPropertyName);
                        if (Logger.IsErrorEnabled())
                        {
                            Logger.Error("BaseManager.Search => {0}", message);
                            Logger.Error("Expected dto property '{0}' mapped to a property of '{1}', but was mapped to '{2}'", dtoPropertyName, RootEntityName, entityPropertyType);
                        }
                        throw new BadRequestException(message);
                    }

                    // For example a criterion on DTO "Code" mapped to entity "CustomerCode" is
                    // renamed here so SearchGroupDTO.Map builds the filter on entity names.
                    dto.PropertyName = entityProperty.Name;
                }

                #endregion

                #endregion

                // Order matters: MapSearchRequestInfo creates the info with paging off,
                // HandlePagination then switches it on, and ordering is added last.
                var searchGroup = SearchGroupDTO.Map(searchDto);
                if (Logger.IsDebugEnabled()) Logger.Debug("BaseManager.Search => search filter: '{0}'", searchGroup);
                var info = MapSearchRequestInfo(searchGroup);
                HandlePagination(info, searchDto);
                HandleOrderingProperties(info, searchDto);

                // The stopwatch always runs, but its elapsed time is only reported when debug
                // logging is enabled.
                var sw = Stopwatch.StartNew();
                var entities = Search(biz, info);
                sw.Stop();
                if (Logger.IsDebugEnabled())
                    Logger.Debug("BaseManager.Search => search executed: Elapsed => '{0}'", sw.Elapsed);

                // Each row passes through the extender-wrapped MapDTO, so mapping hooks run once
                // per returned entity.
                var dtos = entities.Select(MapDTO).ToList();
                var result = new SearchResultDTO<TDTO> {Data = dtos};
                return new SearchResult(result);
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("BaseManager.Search => error thrown: '{0}'", ex.Message);
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Requested orderings win: each DTO property is translated to its entity property or the
        /// request fails with a 400. With no requested ordering, the DB-mapped non-company key
        /// properties are added ascending, which gives paged results a stable default order.
        /// </summary>
        private void HandleOrderingProperties(SimpleSearchRequestInfo info, SearchGroupDTO searchGroup)
        {
            if (info == null) throw new ArgumentNullException("info");
            if (searchGroup == null) throw new ArgumentNullException("searchGroup");

            var orderingProperties = searchGroup.OrderingProperties
                                     ??
                                     new Dictionary<string, SearchResultOrderMode>();
            if (orderingProperties.Any())
            {
                #region use defined commands

                foreach (var orderingProperty in orderingProperties)
                {
                    var dtoPropertyName = orderingProperty.Key;
                    var entityProperty = DTOUtils.GetEntityProperty<TDTO>(dtoPropertyName);
                    if (entityProperty == null)
                    {
                        var message = string.Format("dto property '{0}' not mapped to any entity property", dtoPropertyName);
                        if (Logger.IsErrorEnabled()) Logger.Error("BaseManager.Search => {0}", message);
                        throw new BadRequestException();
                    }
                    info.OrderingProperties.Add(entityProperty.Name, orderingProperty.Value);
                }

                #endregion
                return;
            }

            #region use keys

            // This branch looks descriptors up by entity name rather than by root entity name as
            // the key helpers do.
            foreach (var key in FrameworkServices.DescriptorProvider.FindDescriptorsFromEntityName(this.RootEntityName)
                                              .Properties
                                              .Where(p => p.IsKey && p.IsDBMapped)
                                              .Where(p => p.PropertyDomainInfo.GEType != FormatTypeEnum.Company))
            {
                info.OrderingProperties.Add(key.PropertyName, SearchResultOrderMode.ASC);
            }

            #endregion
        }

        /// <summary>
        /// Negative values are clamped to 0 first; then a page size of 0 or above 50 becomes 50.
        /// For example PageSize -5 becomes 0 then 50, PageSize 120 becomes 50, and PageSize 20 with
        /// PageNumber 3 stays 20 and sets page 3.
        /// </summary>
        private void HandlePagination(SimpleSearchRequestInfo info, SearchGroupDTO searchGroup)
        {
            if (info == null) throw new ArgumentNullException("info");
            if (searchGroup == null) throw new ArgumentNullException("searchGroup");

            var pageSize = Math.Max(0, searchGroup.PageSize);
            var pageNumber = Math.Max(0, searchGroup.PageNumber);

            if (pageSize == 0 || pageSize > 50)
            {
                if (Logger.IsInfoEnabled())
                    Logger.Info("HandlePagination => PageSize changed from '{0}' to '{1}'", pageSize, 50);
                pageSize = 50;
            }

            info.EnablePaging = true;
            info.Paging.PageSize = pageSize;
            // A page number of 0, whether given or clamped from a negative, leaves CurrentPage at
            // the default of the paging object.
            if (pageNumber > 0)
                info.Paging.CurrentPage = pageNumber;
        }

        protected internal SimpleSearchRequestInfo MapSearchRequestInfo(SearchGroup searchGroup)
        {
            if (searchGroup == null) throw new ArgumentNullException("searchGroup");

            // Targets the set named "{RootEntityName}Set", for example "OrderSet"; paging starts
            // off and is enabled later by HandlePagination.
            var info = new SimpleSearchRequestInfo(string.Format("{0}Set", RootEntityName)) { EnablePaging = false };
            // A group with no conditions adds no filter, so the search returns every row of the
            // set, subject to paging.
            if (searchGroup.Count > 0)
            {
                info.AddSearch(searchGroup);
                if (Logger.IsDebugEnabled()) Logger.Debug("BaseManager.Search => specified a search with filter '{0}'", searchGroup);
            }
            else
            {
                if (Logger.IsDebugEnabled()) Logger.Debug("BaseManager.Search => specified a search without filters...");
            }
            return info;
        }

        /// <summary>
        /// Override point for executing the search; the default delegates directly to the biz.
        /// </summary>
        protected internal virtual EntityCollection<BaseEntity> Search(IBiz biz, SimpleSearchRequestInfo info)
        {
            if (biz == null) throw new ArgumentNullException("biz");
            if (info == null) throw new ArgumentNullException("info");

            return biz.Search(info);
        }

        #endregion

        #region › Validazione

        /// <summary>
        /// Validates the incoming DTO against the stored entity, or against a fresh one when the
        /// key finds none, so the same endpoint covers new and existing resources without saving
        /// anything.
        /// </summary>
        public ValidateResult Validate(ValidateParams @params)
        {
            if (@params == null) throw new ArgumentNullException("params");

            try
            {
                var biz = CreateBiz(RequestContext.Validate);
                #region operazione

                var importDto = DTOUtils.GetValidDTO<TDTO>(@params);
                var key = MapRootEntityKey(biz, importDto);
                if (Logger.IsDebugEnabled()) Logger.Debug("BaseManager.Validate => RootEntityKey: '{0}'", key);

                var entity = this.GetByKey(biz, key);
                if (Logger.IsDebugEnabled()) Logger.Debug("BaseManager.Validate => RootEntity: '{0}'", entity);
                if (entity == null)
                {
                    if (Logger.IsDebugEnabled()) Logger.Debug("BaseManager.Validate => Read a 'null' entity for key '{0}': created a new one...", key);
                    entity = biz.CreateEntity();
                }

                bool result;
                // The service is built on the entity as read, and ValidateContext receives the
                // entity after mapping; both happen before the service is disposed at the end of
                // the block.
                using (var ctxService = new ValidationContextService(entity))
                {
                    entity = MapEntity(importDto, entity);
                    ctxService.ValidateContext(entity);
                }

                var validationResult = ValidateEntity(biz, entity);
                // Both checks are evaluated before combining, so extension errors reach the
                // session even when entity validation already failed.
                var extensionsResult = this.ExecuteValidateExtensions(importDto);
                result = validationResult && extensionsResult;

                #endregion

                // Success requires both checks to pass and no errors in the session; validation
                // errors are returned through TakeMessages, which drains the bag.
                if (result && !this.Session.ContainsErrors)
                    return new ValidateResult();

                if (this.Session.ContainsErrors)
                    return new ValidateResult(ValidateDTO.Create<TDTO>(this.Session.MessageBag.TakeMessages()));

                // A failed check with no session error has no message to report and becomes a 500.
                if (Logger.IsErrorEnabled()) Logger.Error("BaseManager.Validate => Session doesn't contain errors, but operation failed...");
                throw new InternalServerErrorException("Operation failed");
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("BaseManager.Validate => error thrown: '{0}'", ex.Message);
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Runs the validate extenders for the concrete manager type, adds every ValidationResult
        /// they return to the current session, and reports success only when there are none; a null
        /// result counts as no results.
        /// </summary>
        private bool ExecuteValidateExtensions(TDTO dto)
        {
            var validateExtender = ((IWebApiExtensionEngine)new WebApiExtensionEngine()).CreateExtender<ManagerValidateExtendersExecutor<TDTO>, IManagerValidateExtender<TDTO>, TDTO>(GetType());
            var result = validateExtender.Validate(new ValidateExtenderArgs<TDTO>(dto));
            var resultArray = (result != null) ? result.ToArray() : new ValidationResult[0];
            ValidationHelper.AddValidationErrorsToCurrentSession(resultArray);
            return resultArray.Length == 0;
        }

        /// <summary>
        /// Override point for whole-entity validation; the default delegates to the biz.
        /// </summary>
        protected internal virtual bool ValidateEntity(IBiz biz, BaseEntity entity)
        {
            if (biz == null) throw new ArgumentNullException("biz");
            if (entity == null) throw new ArgumentNullException("entity");

            return biz.ValidateEntity(entity);
        }

        #endregion

        #region › Validazione proprietà

        /// <summary>
        /// Validates individual properties of a request: with an id the entity is read by key,
        /// without one a new entity is created. ValidationPropertiesService then calls
        /// ValidateProperty once per property it selects from the request.
        /// </summary>
        public ValidatePropertiesResult ValidateProperties(ValidatePropertiesParams @params)
        {
            if (@params == null) throw new ArgumentNullException("params");

            try
            {
                #region operazione

                var id = @params.Id;
                var additionalParams = @params.AdditionalParams;

                var biz = CreateBiz(RequestContext.ValidateProperties);
                BaseEntity entity;

                if (!string.IsNullOrEmpty(id))
                {
                    var key = MapRootEntityKey(biz, id, additionalParams);
                    if (Logger.IsDebugEnabled()) Logger.Debug("BaseManager.ValidateProperties => RootEntityKey: '{0}'", key);

                    entity = GetByKey(biz, key);
                    if (Logger.IsDebugEnabled()) Logger.Debug("BaseManager.ValidateProperties => existing RootEntity: '{0}'", entity);
                }
                else
                {
                    entity = biz.CreateEntity();
                    if (Logger.IsDebugEnabled()) Logger.Debug("BaseManager.ValidateProperties => created RootEntity: '{0}'", entity);
                }

                bool result;
                using (var propertiesService = new ValidationPropertiesService<TDTO>(@params, entity))
                {
                    result = propertiesService.Apply((e, p) => ValidateProperty(biz, p.Name, e));
                }

                #endregion

                // Same outcome rules as Validate: both a true result and an empty error set are
                // needed for success, errors are drained with TakeMessages, and a silent failure
                // becomes a 500.
                if (result && !Session.ContainsErrors)
                    return new ValidatePropertiesResult();

                if (Session.ContainsErrors)
                    return new ValidatePropertiesResult(ValidateDTO.Create<TDTO>(this.Session.MessageBag.TakeMessages()));

                if (Logger.IsErrorEnabled()) Logger.Error("BaseManager.ValidateProperties => Session doesn't contain errors, but operation failed...");
                throw new InternalServerErrorException("Operation failed");
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("BaseManager.ValidateProperties => error thrown: '{0}'", ex.Message);
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Override point for single-property validation; an empty property name throws
        /// ArgumentNullException.
        /// </summary>
        protected internal virtual bool ValidateProperty(IBiz biz, string propertyName, BaseEntity entity)
        {
            if (biz == null) throw new ArgumentNullException("biz");
            if (string.IsNullOrEmpty(propertyName)) throw new ArgumentNullException("propertyName");
            if (entity == null) throw new ArgumentNullException("entity");

            return biz.ValidateProperty(propertyName, entity);
        }

        #endregion

        #region › Create

        /// <summary>
        /// Override point for how a new root entity is instantiated during Create.
        /// </summary>
        protected virtual BaseEntity CreateEntity(IBiz biz)
        {
            if (biz == null) throw new ArgumentNullException("biz");
            return biz.CreateEntity();
        }

        /// <summary>
        /// Creates a resource: the DTO key must not match an existing entity, then a new entity is
        /// mapped, passed through the creating hook, published and reloaded. The reloaded entity is
        /// mapped back to a DTO together with its resource id.
        /// </summary>
        public CreateResult Create(Common.Params.CreateParams @params)
        {
            if (@params == null) throw new ArgumentNullException("params");

            try
            {
                var biz = CreateBiz(RequestContext.Create);

                #region operazione

                var importDto = DTOUtils.GetValidDTO<TDTO>(@params);

                var key = MapRootEntityKey(biz, importDto);
                if (Logger.IsDebugEnabled()) Logger.Debug("BaseManager.Create => RootEntityKey: '{0}'", key);

                var entity = this.GetByKey(biz, key);
                if (Logger.IsDebugEnabled()) Logger.Debug("BaseManager.Create => RootEntity: '{0}'", entity);
                // An existing entity means a 409, unless the session already holds errors from the
                // read, in which case those errors are returned instead.
                if (entity != null)
                {
                    if (this.Session.ContainsErrors)
                        return new CreateResult(this.Session.MessageBag.TakeErrors());
                    throw new ConflictException("Operation not allowed, resource already exists");
                }

                entity = this.CreateEntity(biz);
                entity = this.MapEntity(importDto, entity);

                var publishExtender = ((IWebApiExtensionEngine)new WebApiExtensionEngine()).CreateExtender<ManagerPublishExtendersExecutor<TDTO>, IManagerPublishExtender<TDTO>, TDTO>(GetType());
                var createExArgs = new ManagerExtenderArgs<BaseEntity, IBiz>(entity, biz);
                publishExtender.OnItemCreating(createExArgs);
                // A creating extender may cancel; the result then carries whatever errors are in
                // the session, possibly none.
                if (createExArgs.Cancel)
                {
                    if (Logger.IsInfoEnabled())
                        Logger.Info("OnItemCreating: cancel handled => create entity ignored");

                    return new CreateResult(this.Session.MessageBag.TakeErrors());
                }

                // PublishAndReload may replace the instance through ref, so the created hook and
                // the response below see the reloaded entity.
                var result = this.PublishEntity(biz, ref entity);
                // The created hook fires even when publishing failed or left errors, before the
                // outcome is checked.
                publishExtender.OnItemCreated(new ManagerExtenderArgs<BaseEntity, IBiz>(entity, biz));

                #endregion

                if (result && !this.Session.ContainsErrors)
                {
                    importDto = this.MapDTO(entity);
                    // The resource id is the RootEntityIdKey property of the reloaded entity; a
                    // null value becomes an empty string.
                    var resourceId = Convert.ToString(entity.GetPropertyValue(RootEntityIdKey));
                    return new CreateResult(importDto).With.ResourceId(resourceId);
                }

                // Errors are drained with TakeErrors; a failed publish with no errors becomes a
                // 500.
                if (this.Session.ContainsErrors)
                    return new CreateResult(this.Session.MessageBag.TakeErrors());

                if (Logger.IsErrorEnabled()) Logger.Error("BaseManager.Create => Session doesn't contain errors, but operation failed...");
                throw new InternalServerErrorException("Operation failed");
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("BaseManager.Create => error thrown: '{0}'", ex.Message);
                    Logger.Error(ex);
                }
                throw;
            }
        }

        #endregion

        #region › Update

        /// <summary>
        /// Updates an existing resource: the key comes from the DTO, the stored entity is mapped
        /// over inside ValidationContextService, passed through the updating hook and published. On
        /// failure the request may be retried once with the warning codes given in the "force"
        /// parameter.
        /// </summary>
        public UpdateResult Update(Common.Params.UpdateParams @params)
        {
            if (@params == null) throw new ArgumentNullException("params");

            try
            {
                var biz = CreateBiz(RequestContext.Update);

                #region operazione

                var importDto = DTOUtils.GetValidDTO<TDTO>(@params);

                var key = MapRootEntityKey(biz, importDto);
                if (Logger.IsTraceEnabled()) Logger.Trace("BaseManager.Update => RootEntityKey: '{0}'", key);

                var entity = this.GetByKey(biz, key);
                if (Logger.IsTraceEnabled()) Logger.Trace("BaseManager.Update => RootEntity: '{0}'", entity);
                // A missing entity returns any session errors from the read, otherwise a 404;
                // nothing is created.
                if (entity == null)
                {
                    if (Logger.IsErrorEnabled()) Logger.Error("BaseManager.Update => Read a 'null' entity for key '{0}': created a new one...", key);
                    if (Session.ContainsErrors)
                        return new UpdateResult(Session.MessageBag.TakeErrors());

                    throw new NotFoundException("Resource not found");
                }

                using (var ctxService = new ValidationContextService(entity))
                {
                    entity = this.MapEntity(importDto, entity);
                    ctxService.ValidateContext(entity);
                }

                var publishExtender = ((IWebApiExtensionEngine)new WebApiExtensionEngine()).CreateExtender<ManagerPublishExtendersExecutor<TDTO>, IManagerPublishExtender<TDTO>, TDTO>(GetType());
                var args = new ManagerExtenderArgs<BaseEntity, IBiz>(entity, biz);
                publishExtender.OnItemUpdating(args);
                // A cancelled update drains the bag with TakeMessages rather than TakeErrors, as
                // Create and Delete do, so all message kinds are returned.
                if (args.Cancel)
                {
                    if (Logger.IsInfoEnabled())
                        Logger.Info("OnItemUpdating: cancel handled => update entity ignored");

                    return new UpdateResult(Session.MessageBag.TakeMessages());
                }

                // The entity may be swapped for its reloaded instance, and OnItemUpdated fires
                // regardless of the outcome.
                var result = this.PublishEntity(biz, ref entity);
                publishExtender.OnItemUpdated(new ManagerExtenderArgs<BaseEntity, IBiz>(entity, biz));

                #endregion

                if (result && !this.Session.ContainsErrors)
                    return new UpdateResult();

                string forcedWarningCodes;

                #region sembrava sufficiente, ma ora puo' essere forzato via api
                // The value of "force" is the raw warning-code text given to AddWarningCodes;
                // without the key, a failed publish goes straight to the error handling below.
                if (@params.AdditionalParams.TryGetValue("force", out forcedWarningCodes))
                {
                    if (Logger.IsWarnEnabled()) Logger.Warn("BaseManager.Update => 'Force' specified: retry ignoring warnings...");

                    using (var forceService = new ForceOperationService(this.Session.MessageBag))
                    {
                        forceService.AddWarningCodes(forcedWarningCodes);
                        // The lambda captures the local entity, so the retry publishes the
                        // instance current after the first attempt, possibly the reloaded one, and
                        // may replace it again; the updated hook is not raised for the retry.
                        if (forceService.Apply(() => this.PublishEntity(biz, ref entity)) && !this.Session.ContainsErrors)
                            return new UpdateResult();
                    }
                }
                #endregion

                // Errors left after the first attempt or the forced retry are drained and
                // returned; a failure with no errors becomes a 500.
                if (this.Session.ContainsErrors)
                    return new UpdateResult(this.Session.MessageBag.TakeErrors());

                if (Logger.IsErrorEnabled()) Logger.Error("BaseManager.Update => Session doesn't contain errors, but operation failed...");
                throw new InternalServerErrorException("Operation failed");
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("BaseManager.Update => error thrown: '{0}'", ex.Message);
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Override point for persisting; PublishAndReload can replace the caller's entity through
        /// ref, so callers keep using the variable they passed.
        /// </summary>
        protected virtual bool PublishEntity(IBiz biz, ref BaseEntity entity)
        {
            if (biz == null) throw new ArgumentNullException("biz");
            if (entity == null) throw new ArgumentNullException("entity");

            return biz.PublishAndReload(ref entity);
        }

        #endregion

        #region › Delete

        /// <summary>
        /// Deletes by id and additional parameters: the entity must exist or a 404 is thrown, then
        /// the deleting hook may cancel, the biz deletes, and a failed delete may be retried once
        /// with forced warning codes as in Update.
        /// </summary>
        public DeleteResult Delete(Common.Params.DeleteParams @params)
        {
            if (@params == null) throw new ArgumentNullException("params");

            try
            {
                var id = @params.Id;
                var biz = CreateBiz(RequestContext.Delete);
                var additionalParams = @params.AdditionalParams;

                #region operazione

                var key = this.MapRootEntityKey(biz, id, additionalParams);
                if (Logger.IsTraceEnabled()) Logger.Trace("BaseManager.Delete => RootEntityKey: '{0}'", key);

                var entity = this.GetByKey(biz, key);
                if (entity == null)
                {
                    if (Logger.IsWarnEnabled()) Logger.Warn("BaseManager.Delete => RootEntity: 'NULL'");
                    throw new NotFoundException("Resource not found");
                }
                if (Logger.IsTraceEnabled()) Logger.Trace("BaseManager.Delete => RootEntity: '{0}'", entity);

                // Delete extenders receive the key and the biz, not the entity that was read.
                var deleteExtender = ((IWebApiExtensionEngine)new WebApiExtensionEngine()).CreateExtender<ManagerDeleteExtendersExecutor<TDTO>, IManagerDeleteExtender<TDTO>, TDTO>(GetType());
                var exDeleteArgs = new DeleteExtenderArgs<BaseKey, IBiz>(key, biz);
                deleteExtender.OnItemDeleting(exDeleteArgs);
                if (exDeleteArgs.Cancel)
                {
                    if (Logger.IsInfoEnabled())
                        Logger.Info("OnItemDeleting: cancel handled => delete entity ignored");

                    // A cancelled delete returns any errors in the session, possibly none.
                    return new DeleteResult(Session.MessageBag.TakeErrors());
                }

                // OnItemDeleted below fires whatever this returns, before the outcome is checked.
                var result = this.DeleteEntity(biz, entity);
                deleteExtender.OnItemDeleted(new DeleteExtenderArgs<BaseKey, IBiz>(key, biz));

                #endregion

                if (result && !this.Session.ContainsErrors)
                    return new DeleteResult();

                string forcedWarningCodes;
                #region sembrava sufficiente, ma ora puo' essere forzato via api
                // Reuses the additional parameters given for key mapping; a "force" value holds
                // the warning codes to accept on the single retry.
                if (additionalParams.TryGetValue("force", out forcedWarningCodes))
                {
                    if (Logger.IsWarnEnabled()) Logger.Warn("BaseManager.Delete => 'Force' specified: retry ignoring warnings...");

                    using (var forceService = new ForceOperationService(this.Session.MessageBag))
                    {
                        forceService.AddWarningCodes(forcedWarningCodes);
                        // The retry runs only after the first delete failed or left errors;
                        // success needs a true result and an empty error set.
                        if (forceService.Apply(() => DeleteEntity(biz, entity)) && !this.Session.ContainsErrors)
                            return new DeleteResult();
                    }
                }
                #endregion

                // Remaining errors are drained with TakeErrors; a failed delete with no errors
                // becomes a 500.
                if (this.Session.ContainsErrors)
                    return new DeleteResult(this.Session.MessageBag.TakeErrors());

                if (Logger.IsErrorEnabled()) Logger.Error("BaseManager.Delete => Session doesn't contain errors, but operation failed...");
                throw new InternalServerErrorException("Operation failed");
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("BaseManager.Delete => error thrown: '{0}'", ex.Message);
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Override point for the actual removal; the default delegates to the biz and returns its
        /// success flag.
        /// </summary>
        protected virtual bool DeleteEntity(IBiz biz, BaseEntity entity)
        {
            if (biz == null) throw new ArgumentNullException("biz");
            if (entity == null) throw new ArgumentNullException("entity");

            return biz.Delete(entity);
        }

        #endregion
    }
}
