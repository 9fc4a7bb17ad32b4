using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.LI_TabelleModulo;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.FenriVia.LI_TabelleModulo.DTO;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.FenriVia.LI_TabelleModulo.Managers.Custom;
using System.Reflection;
using SolraDex.Common.Logging;
using System.Data;
using SolraDex.AlyCE.Biz;
using SolraDex.Alyante.TabelleGenerali;
using SolraDex.AlyCE.Services.Result;

namespace SolraDex.FenriVia.LI_TabelleModulo.Managers
{
    public class ListinoArticoloLIManager : BaseSearchManager<ListinoArticoloLIDTO>
    {
        internal const string ManagerRootEntityName = "ListinoArticoloLI";
        public override string RootEntityName
        {
            get { return ManagerRootEntityName; }
        }

        /// <summary>
        /// Validates the search items, maps them to entity properties, runs the search and returns
        /// the price list valid on DataRiferimento, or an empty result when there is none.
        /// </summary>
        public GetByIdResult SearchListino(SearchListinoParams @params)
        {
           
            IBizFactory bizFactory = new BizFactory();
            IListinoArticoloLIBiz biz = bizFactory.CreateBiz<IListinoArticoloLIBiz>();

            var searchDTO = @params.SearchDTO;

            // A null item list is treated as no extra filters.
            List<SearchElementDTO> searchItems = searchDTO.Items ?? new List<SearchElementDTO>(0);
            foreach (SearchElementDTO item in searchItems)
            {
                string dtoPropertyName = item.PropertyName;
                PropertyInfo entityProperty = DTOUtils.GetEntityProperty<ListinoArticoloLIDTO>(dtoPropertyName);
                if (entityProperty == null)
                {
                    string message = string.Format("dto property '{0}' not mapped to any entity property", dtoPropertyName);
                    if (Logger.IsErrorEnabled())
                    {
                        Logger.Error("ListinoArticoloLIManager.SearchListino => {0}", message);
                    }
                    // mismatch tra dto e dto-mapping metadata, errore di programmazione, testabile in fase di sviluppo
                    throw new BadRequestException();
                }

                Type entityPropertyType = entityProperty.PropertyType;
                if (!typeof(IEntity).IsAssignableFrom(entityPropertyType))
                {
                    // supponiamo che le signature della search biz non supportino l'input di proprietà via '.'
                    string searchItemPropertyName = entityProperty.Name;
                    // Rewrites the item in place from the DTO property name to the entity property
                    // name, so the search group mapped below uses entity names.
                    item.PropertyName = searchItemPropertyName;
                }
                else
                {
                    string message = string.Format("dto property '{0}' not mapped to a non-root entity property", dtoPropertyName);
                    if (Logger.IsErrorEnabled())
                    {
                        Logger.Error("ListinoArticoloLIManager.SearchListino => {0}", message);
                        Logger.Error("Expected dto property '{0}' mapped to a property of '{1}', but was mapped to '{2}'",
                            dtoPropertyName, RootEntityName, entityPropertyType);
                    }
                    throw new BadRequestException(message);
                }
            }

            SearchGroup searchGroup = SearchGroupDTO.Map(searchDTO);

            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("ListinoArticoloLIManager.SearchListino => search filter: '{0}'", searchGroup);
            }

            SimpleSearchRequestInfo searchRequestInfo = MapSearchRequestInfo(searchGroup);

            var results = Search(biz, searchRequestInfo).Cast<ListinoArticoloLI>();

            // No candidates at all gives an empty result, which the controller turns into the "no
            // valid list" message.
            if(results.Count() == 0)
            {
                return new GetByIdResult();
            }

            // If no list starts on or before the date, or none ends on or after it, nothing can contain the
            // date and an empty result is returned. Both comparisons are inclusive, so a list
            // starting or ending exactly on the date counts.
            if (!results.Any(l => l.Datainizioval <= searchDTO.DataRiferimento) || !results.Any(l => l.Datafineval >= searchDTO.DataRiferimento))
            {
                return new GetByIdResult();
            }

            // Takes the latest start on or before the date and the earliest end on or after it; for date 15/03
            // with lists 01/01–31/12 and 01/03–30/04 these are 01/03 and 30/04.
            var maxDataIni = results.Where(l => l.Datainizioval <= searchDTO.DataRiferimento).Max(l => l.Datainizioval);
            var minDataFine = results.Where(l => l.Datafineval >= searchDTO.DataRiferimento).Min(l => l.Datafineval);

            // Picks the narrowest list whose range covers that window; with the example above both
            // lists qualify and 01/03–30/04 wins (of two as narrow, the first in search order). If
            // none covers both bounds, listino is null.
            var listino = results.OrderBy(l => l.Datafineval - l.Datainizioval).FirstOrDefault(l => l.Datainizioval <= maxDataIni && l.Datafineval >= minDataFine);

            var listinoDto = MapDTO(listino);
            return new GetByIdResult(listinoDto);

        }
    }
}
