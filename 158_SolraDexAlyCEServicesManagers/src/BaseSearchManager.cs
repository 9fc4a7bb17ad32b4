/*
 * Limits the generic BaseManager to search requests. CreateBiz builds a biz object only for the
 * Search context, using the one biz name registered for RootEntityName, and rejects every other
 * context with MethodNotAllowedException. All entity read, validation, create, publish and delete
 * overrides throw NotSupportedException, so any call path that reaches them fails.
 */
using System;
using System.Linq;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Results;

namespace SolraDex.AlyCE.Services.Managers
{
    using CommonReqContext = Common.RequestContext;

    /// <summary>
    /// Gestisce le operazioni di ricerca per l'EndPoint '/search'.
    /// <see cref="BaseManager{TDTO}" />
    /// </summary>
    /// <typeparam name="TDTO">The type of the DTO.</typeparam>
    public abstract class BaseSearchManager<TDTO> : BaseManager<TDTO>
        where TDTO : class, IDTO, new()
    {
        /// <summary>
        /// Crea un oggetto di tipo IBiz.
        /// </summary>
        /// <param name="context">Parametro per determinare il tipo di IBiz da istanziare.</param>
        /// <exception cref="MethodNotAllowedException"></exception>
        protected internal override IBiz CreateBiz(CommonReqContext context)
        {
            if (context == CommonReqContext.Search)
            {
                // SingleOrDefault throws if the entity lists more than one biz name; with none it
                // yields null, which is rejected below.
                var bizName = FrameworkServices.DescriptorProvider.FindDescriptorsFromEntityName(RootEntityName).BizNames.SingleOrDefault();
                if (string.IsNullOrEmpty(bizName))
                {
                    var msg = string.Format("bizName NULL for RootEntityName '{0}'", RootEntityName);

                    if (Logger.IsErrorEnabled())
                        Logger.Error("BaseSearchManager.CreateBiz: '{0}'", msg);

                    throw new NotImplementedOpException(msg);
                }

                if (Logger.IsDebugEnabled())
                    Logger.Debug("BaseSearchManager.CreateBiz: biz '{0}' used for search operations", bizName);

                return new Biz.BizFactory().CreateBiz(bizName);
            }

            // Every context other than Search ends here.
            var str = string.Format("Operation '{0}' not supported", context);

            if (Logger.IsErrorEnabled())
                Logger.Error("BaseSearchManager.CreateBiz: '{0}'", str);

            throw new MethodNotAllowedException(str);
        }

        protected internal override BaseEntity GetByKey(IBiz biz, BaseKey key)
        {
            // This and each override below throw every time; a search manager never loads,
            // validates, creates, publishes or deletes entities.
            throw new NotSupportedException("should never be called");
        }

        protected internal override bool ValidateEntity(IBiz biz, BaseEntity entity)
        {
            throw new NotSupportedException("should never be called");
        }

        protected internal override bool ValidateProperty(IBiz biz, string propertyName, BaseEntity entity)
        {
            throw new NotSupportedException("should never be called");
        }

        protected override BaseEntity CreateEntity(IBiz biz)
        {
            throw new NotSupportedException("should never be called");
        }

        protected override bool PublishEntity(IBiz biz, ref BaseEntity entity)
        {
            throw new NotSupportedException("should never be called");
        }

        protected override bool DeleteEntity(IBiz biz, BaseEntity entity)
        {
            throw new NotSupportedException("should never be called");
        }
    }
}
