/*
 * Looks up an AziendaCO record by its integer IdPolyedro and returns it as a DTO, next to the
 * usual manager identity for the AziendaCO entity. GetByIdPolyedro parses the incoming id and runs
 * a single-field search through the search business object. It turns the outcome into a
 * GetByIdPolyedroResult: empty for no match, the mapped DTO for exactly one, and a
 * BadRequestException for a non-integer id or for several matches. GetByIdPolyedroParams and
 * GetByIdPolyedroResult are thin subclasses that give the operation its own parameter and result
 * types.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.Common;

namespace SolraDex.FenriVia.CO_TabelleModulo.Managers
{
    /// <summary>
    /// Manager di gestione per l'entità AziendaCO
    /// </summary>
    public class AziendaCOManager : BaseManager<AziendaCODTO>
    {
        /// <summary>
        /// Entità radice
        /// </summary>
        internal const string ManagerRootEntityName = nameof(AziendaCO);

        public override string ResourceName => "Azienda";

        /// <summary>
        /// Recupera l'azienda associata all'id azienda polyedro specificato
        /// </summary>
        /// <param name="params">Id specificato</param>
        /// <returns></returns>
        public GetByIdPolyedroResult GetByIdPolyedro(GetByIdPolyedroParams @params)
        {
            // This check sits outside the try block, so a null argument is thrown without passing
            // through the error logging below.
            if (@params == null)
                throw new ArgumentNullException(nameof(@params));

            try
            {
                var biz = CreateBiz(RequestContext.Search);
                Debug.Assert(biz != null, "biz != null");

                var info = new SimpleSearchRequestInfo("AziendaCOSet");
                // The id arrives as a string. For example "42" becomes 42, while "4a", an empty
                // string or null fail the parse and end in a BadRequestException.
                if (!int.TryParse(@params.Id, out var idPolyedro))
                {
                    var msg = $"Invalid IdPolyedro '{@params.Id}': integer value expected";
                    if (BaseManagerWithSession.Logger.IsErrorEnabled())
                    {
                        BaseManagerWithSession.Logger.Error("AziendaCOManager.GetByIdPolyedro => '{0}'", msg);
                    }

                    throw new BadRequestException(msg);
                }
                info.AddSearch(nameof(AziendaCO.IdPolyedro), idPolyedro);
                var bizParams = biz.Search(info);
                // No match is not an error: the result is built with the parameterless
                // constructor, without a DTO.
                if (bizParams.Count == 0)
                    return new GetByIdPolyedroResult();

                // IdPolyedro must identify a single company, so two or more matches are rejected
                // instead of one being picked.
                if (bizParams.Count > 1)
                {
                    var msg = $"More than an item found for IdPolyedro '{@params.Id}'";
                    if (BaseManagerWithSession.Logger.IsErrorEnabled())
                    {
                        BaseManagerWithSession.Logger.Error("AziendaCOManager.GetByIdPolyedro: '{0}'", msg);
                    }

                    throw new BadRequestException(msg);
                }

                // Single cannot throw here, because the zero and the many cases have already left
                // the method.
                var bizParam = bizParams.Single();
                var dto = MapDTO(bizParam);
                return new GetByIdPolyedroResult(dto);
            }
            catch (Exception ex)
            {
                // Every failure inside the try is logged here with its message and its full
                // exception, including the BadRequestExceptions thrown above; throw; then rethrows
                // it with the original stack.
                if (BaseManagerWithSession.Logger.IsErrorEnabled())
                {
                    BaseManagerWithSession.Logger.Error("AziendaCOManager.GetByIdPolyedro => error thrown: '{0}'", ex.Message);
                    BaseManagerWithSession.Logger.Error(ex);
                }

                throw;
            }
        }

        public override string RootEntityName => ManagerRootEntityName;
    }

    public class GetByIdPolyedroParams : GetByIdParams
    {
        public GetByIdPolyedroParams(string id, IDictionary<string, string> additionalParams)
            : base(id, additionalParams)
        { }
    }

    public class GetByIdPolyedroResult : GetByIdResult
    {
        public GetByIdPolyedroResult()
        { }

        public GetByIdPolyedroResult(IDTO dto)
            : base(dto)
        { }
    }
}
