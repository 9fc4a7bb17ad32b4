/*
 * Exposes a single internal entity held inside a root entity, through a read and two validation
 * operations, and forwards everything else to a root manager it builds itself. Each operation
 * follows the same path. It casts the parameters to their Internal* type, maps the id and
 * additional parameters to a root key, and loads the root entity in a business context for that
 * operation. The subclass's GetInternalEntity then picks out the internal entity, which is either
 * mapped to a TInternalDTO or validated. Session, user and configuration data are read from the
 * root manager, so messages recorded during the root manager's validation are the ones collected
 * into results here. Search, Create, Update and Delete are always rejected.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Params.Internals;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Services.Managers.Services;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Contracts.Configurations;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Diagnostics;
using AutoMapper;

namespace SolraDex.AlyCE.Services.Managers
{
    /// <summary>
    /// Abstract class that provides base implementation for a Manager that supports an internal dto, delegating to a root <see cref="BaseManager{TDTO}"/>.
    /// </summary>
    /// <typeparam name="TDTO">Type of the base entity dto</typeparam>
    /// <typeparam name="TInternalDTO">Type of the internal entity dto</typeparam>
    /// <typeparam name="TManager">Type of the Root Manager</typeparam>
    public abstract class BaseInternalManager<TDTO, TInternalDTO, TManager> : IManager, IWithTransactionManagement, ISessionDataProvider
        where TDTO : class, IDTO, new()
        where TInternalDTO : class, IDTO, new()
        where TManager : BaseManager<TDTO>, ISessionDataProvider, new()
    {
        /// <summary>
        /// Created once per instance and never replaced. Every operation and every session property
        /// forwards to this manager, so both share one session and one message bag.
        /// </summary>
        private readonly TManager _rootManager;

        protected static readonly ILogManager Logger = FrameworkServices.FwLogger;

        protected BaseInternalManager()
        {
            // The new() constraint on TManager is what allows this construction.
            // CheckExternalTransaction is implemented explicitly, so it can only be set through
            // the interface cast, and only on this manager, not on the root one.
            _rootManager = new TManager();
            ((IWithTransactionManagement)this).CheckExternalTransaction = true;
        }

        public string RootEntityName => _rootManager.RootEntityName;

        /// <see cref="IManager.ResourceName"/>
        public virtual string ResourceName => GetType().Name.Replace("Manager", string.Empty);

        /// <summary>
        /// The body is deserialized into TInternalDTO. The entity overload of MapDTO instead
        /// delegates to the root manager and yields its mapping.
        /// </summary>
        IDTO IManager.MapDTO(string body, bool asXml)
        {
            return DTOUtils.Map<TInternalDTO>(body, asXml);
        }

        /// <summary>
        /// Returns an empty GetByIdResult when the root entity is missing or no internal DTO
        /// results. Any exception is logged and rethrown.
        /// </summary>
        public GetByIdResult GetById(GetByIdParams @params)
        {
            if (@params == null)
            {
                throw new System.ArgumentNullException(nameof(@params));
            }

            // Only InternalGetByIdParams is accepted, because GetInternalEntity needs internal
            // parameters. Any other parameter type is logged and rejected with ArgumentException.
            var prms = @params as InternalGetByIdParams;
            if (prms == null)
            {
                var message = $"{nameof(BaseInternalManager<TDTO, TInternalDTO, TManager>)}.{nameof(GetById)} => expected '{nameof(InternalGetByIdParams)}' but was '{@params.GetType().Name}'";
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(message);
                }
                throw new ArgumentException(message);
            }

            try
            {
                var id = @params.Id;
                var additionalParams = @params.AdditionalParams;

                // The business object is created in the READ context and reused for both key
                // mapping and loading.
                var biz = _rootManager.CreateBiz(RequestContext.READ);
                var key = _rootManager.MapRootEntityKey(biz, id, additionalParams);
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("BaseInternalManager.GetById => RootEntityKey: '{0}'", key);
                }

                var rootEntity = _rootManager.GetByKey(biz, key);
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("BaseInternalManager.GetById => RootEntity: '{0}'", rootEntity);
                }
                // A missing root entity produces an empty result here, whereas Validate and
                // ValidateProperties throw BadRequestException in the same case.
                if (rootEntity == null)
                {
                    return new GetByIdResult();
                }

                // When GetInternalEntity returns null, CreateDTO returns null too, and the null
                // check below turns that into an empty result.
                var entity = GetInternalEntity(rootEntity, prms);
                var result = CreateDTO(entity);
                if (result == null)
                {
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("BaseInternalManager.GetById => result='NULL'");
                    }
                    return new GetByIdResult();
                }

                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("BaseInternalManager.GetById => result='{0}'", result);
                }

                return new GetByIdResult(result);
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("BaseInternalManager.GetById => error thrown: '{0}'", ex.Message);
                    Logger.Error(ex);
                }

                // A bare throw rethrows the original exception with its stack trace.
                throw;
            }
        }

        /// <summary>
        /// Null maps to null, since TInternalDTO is a class. Otherwise the static AutoMapper Mapper
        /// maps from the entity's runtime type, so a mapping from that type to TInternalDTO must be
        /// configured.
        /// </summary>
        protected internal virtual TInternalDTO CreateDTO(BaseEntity entity)
        {
            if (entity == null)
            {
                return default(TInternalDTO);
            }

            return Mapper.Map<TInternalDTO>(entity);
        }

        /// <summary>
        /// Loads the root entity in the BIZ context, overlays the DTO onto the internal entity, and
        /// runs the root manager's entity validation. A missing root entity gives
        /// BadRequestException and a missing internal entity gives NotFoundException.
        /// </summary>
        public ValidateResult Validate(ValidateParams @params)
        {
            if (@params == null)
            {
                throw new ArgumentNullException(nameof(@params));
            }

            var prms = @params as InternalValidateParams;
            if (prms == null)
            {
                var message = $"{nameof(BaseInternalManager<TDTO, TInternalDTO, TManager>)}.{nameof(Validate)} => expected '{nameof(InternalValidateParams)}' but was '{@params.GetType().Name}'";
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(message);
                }
                throw new ArgumentException(message);
            }

            // The DTO must be exactly the internal DTO type. A root DTO or other DTO is rejected
            // as a bad request rather than an argument error.
            var dto = prms.DTO as TInternalDTO;
            if (dto == null)
            {
                var message = $"Expected '{typeof(TInternalDTO).Name}' but was '{prms.DTO.GetType().Name}";

                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(message);
                }

                throw new BadRequestException(message);
            }

            var biz = _rootManager.CreateBiz(RequestContext.BIZ);
            var key = _rootManager.MapRootEntityKey(biz, prms.Id, prms.AdditionalParams);
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("BaseInternalManager.Validate => RootEntityKey: '{0}'", key);
            }
            var entity = _rootManager.GetByKey(biz, key);
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("BaseInternalManager.Validate => RootEntity: '{0}'", entity);
            }
            if (entity == null)
            {
                var message = $"BaseInternalManager.Validate => Read a 'null' entity for key '{key}'";
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(message);
                }

                throw new BadRequestException(message);
            }

            // Subclasses signal "no such internal entity" by returning null, which becomes
            // NotFoundException using the InternalId.
            var internalEntity = GetInternalEntity(entity, prms);
            if (internalEntity == null)
            {
                throw new NotFoundException($"Internal entity {prms.InternalId} not found");
            }

            // The service is built from the internal entity as loaded, before the DTO values are
            // mapped onto it. It then receives the mapped entity in ValidateContext and is
            // disposed when the block ends.
            using (IValidationContextService service = new ValidationContextService(internalEntity))
            {
                internalEntity = CreateEntity(dto, internalEntity);
                service.ValidateContext(internalEntity);
            }

            // Validation is delegated with the same biz instance used to load the root entity.
            var isValid = _rootManager.ValidateEntity(biz, internalEntity);

            // Both conditions must hold: the root validation must pass and the shared session must
            // hold no errors. Otherwise the session's messages are returned wrapped in a
            // ValidateDTO for TInternalDTO.
            if (isValid && !Session.ContainsErrors)
            {
                return new ValidateResult();
            }

            return new ValidateResult(ValidateDTO.Create<TInternalDTO>(Session.MessageBag.TakeMessages()));
        }

        /// <summary>
        /// Implementations locate the internal entity inside the loaded root entity using the
        /// internal parameters, such as InternalId. Returning null means not found.
        /// </summary>
        protected abstract BaseEntity GetInternalEntity(BaseEntity rootEntity, IInternalParams @params);

        /// <summary>
        /// Both arguments are required. AutoMapper's two-argument Map copies the DTO's values onto
        /// the existing entity instance and returns that destination.
        /// </summary>
        protected virtual BaseEntity CreateEntity(TInternalDTO dto, BaseEntity existingEntity)
        {
            if (dto == null)
            {
                throw new ArgumentNullException(nameof(dto));
            }

            if (existingEntity == null)
            {
                throw new ArgumentNullException(nameof(existingEntity));
            }

            return Mapper.Map(dto, existingEntity);
        }

        /// <see cref="IManager.ValidateProperties"/>
        public ValidatePropertiesResult ValidateProperties(ValidatePropertiesParams @params)
        {
            // Follows the same lookup as Validate but uses the VALIDATE_PROPERTIES context.
            // Properties are checked one at a time instead of validating the whole entity.
            if (@params == null) throw new ArgumentNullException(nameof(@params));

            var prms = @params as InternalValidatePropertiesParams;
            if (prms == null)
            {
                var message = $"{nameof(BaseInternalManager<TDTO, TInternalDTO, TManager>)}.{nameof(ValidateProperties)} => expected '{nameof(InternalValidatePropertiesParams)}' but was '{@params.GetType().Name}'";
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(message);
                }
                throw new ArgumentException(message);
            }

            var biz = _rootManager.CreateBiz(RequestContext.VALIDATE_PROPERTIES);
            var key = _rootManager.MapRootEntityKey(biz, prms.Id, prms.AdditionalParams);
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("BaseInternalManager.ValidateProperties => RootEntityKey: '{0}'", key);
            }
            var entity = _rootManager.GetByKey(biz, key);
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("BaseInternalManager.ValidateProperties => RootEntity: '{0}'", entity);
            }
            if (entity == null)
            {
                var message = $"BaseInternalManager.ValidateProperties => Read a 'null' entity for key '{key}'";
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(message);
                }

                throw new BadRequestException(message);
            }

            var internalEntity = GetInternalEntity(entity, prms);
            if (internalEntity == null)
            {
                throw new NotFoundException($"Internal entity {prms.InternalId} not found");
            }

            bool isValid;
            // The service receives the original parameters together with the internal entity.
            // Apply calls the delegate with an entity and a PropertyInfo, and its boolean result
            // decides isValid.
            using (IValidationPropertiesService service = new ValidationPropertiesService<TInternalDTO>(@params, internalEntity))
            {
                // The lambda captures biz, so each property is validated by name in the same
                // business context that loaded the root entity.
                Func<BaseEntity, PropertyInfo, bool> validateProperty = (entity1, info) => _rootManager.ValidateProperty(biz, info.Name, entity1);
                isValid = service.Apply(validateProperty);
            }

            // As in Validate, a clean result needs both the returned flag and an error-free
            // session.
            if (isValid && !Session.ContainsErrors)
            {
                return new ValidatePropertiesResult();
            }

            return new ValidatePropertiesResult(ValidateDTO.Create<TInternalDTO>(Session.MessageBag.TakeMessages()));
        }

        /// <summary>
        /// ComSupportRequired, Initialize and entity mapping are answered entirely by the root
        /// manager.
        /// </summary>
        bool IManager.ComSupportRequired(RequestContext context, IDictionary<string, object> @params)
        {
            return _rootManager.ComSupportRequired(context, @params);
        }

        void IManager.Initialize(RequestContext context)
        {
            _rootManager.Initialize(context);
        }

        /// <summary>
        /// This returns the root manager's DTO for the entity, not a TInternalDTO.
        /// </summary>
        IDTO IManager.MapDTO(IEntity entity)
        {
            return ((IManager)_rootManager).MapDTO(entity);
        }

        IEntity IManager.MapEntity(IDTO dto, IEntity existingEntity)
        {
            return ((IManager)_rootManager).MapEntity(dto, existingEntity);
        }

        /// <summary>
        /// Internal entities are only read and validated through this manager. Each of these four
        /// operations throws MethodNotAllowedException.
        /// </summary>
        SearchResult IManager.Search(SearchParams @params)
        {
            throw new MethodNotAllowedException();
        }

        CreateResult IManager.Create(CreateParams @params)
        {
            throw new MethodNotAllowedException();
        }

        UpdateResult IManager.Update(UpdateParams @params)
        {
            throw new MethodNotAllowedException();
        }

        DeleteResult IManager.Delete(DeleteParams @params)
        {
            throw new MethodNotAllowedException();
        }

        /// <see cref="ISessionDataProvider.Session"/>
        public ISession Session => _rootManager.Session;

        /// <see cref="ISessionDataProvider.UserAccount"/>
        /// <exception cref="InvalidOperationException">This operation requires an initialized and valid session.</exception>
        public IUserAccount UserAccount => _rootManager.UserAccount;

        /// <see cref="ISessionDataProvider.IdAziendaCorrente"/>
        public int IdAziendaCorrente => _rootManager.IdAziendaCorrente;

        /// <see cref="ISessionDataProvider.AziendaCorrente"/>
        public IAziendaContract AziendaCorrente => _rootManager.AziendaCorrente;

        /// <see cref="ISessionDataProvider.GruppoPianoDeiConti"/>
        public IGruppoPDCContract GruppoPianoDeiConti => _rootManager.GruppoPianoDeiConti;

        /// <see cref="ISessionDataProvider.ParametriMagazzino"/>
        public IParametroMagazzinoContract ParametriMagazzino => _rootManager.ParametriMagazzino;

        /// <see cref="ISessionDataProvider.ConfigurazioniArticolo"/>
        public IEnumerable<IConfigArticoloContract> ConfigurazioniArticolo => _rootManager.ConfigurazioniArticolo;

        /// <see cref="ISessionDataProvider.ConfigurazioniVariante"/>
        public IEnumerable<IConfigVarianteContract> ConfigurazioniVariante => _rootManager.ConfigurazioniVariante;

        /// <see cref="ISessionDataProvider.Storage"/>
        public ISessionStorage Storage => _rootManager.Storage;

        /// <summary>
        /// Nullable auto-property stored per instance. The constructor sets it to true.
        /// </summary>
        bool? IWithTransactionManagement.CheckExternalTransaction
        {
            get;
            set;
        }
    }
}
