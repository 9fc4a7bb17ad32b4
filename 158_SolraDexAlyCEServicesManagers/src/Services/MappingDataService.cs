/*
 * Turns a dictionary of DTO property names and values into IMappingData items. For each key, it
 * searches the AutoMapper configuration for the single property map of TDTO whose destination
 * member has that name, ignoring case. It then wraps that map and the value. An unknown key aborts
 * the whole call.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AutoMapper;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Services.Managers.Services {
    #region MappingDataService
    internal static class MappingDataService {

        internal static IList<IMappingData> Map<TDTO>(IDictionary<string, object> properties) {
            if (properties == null) {
                throw new ArgumentNullException("properties");
            }
            var mappings = properties.Select(pair => {
                string dtoPropertyName = pair.Key;
                object value = pair.Value;

                // The search covers every type map whose destination is TDTO. If two maps, such as
                // maps from two source types, both define the property, SingleOrDefault throws an
                // InvalidOperationException instead.
                var propertyMap = (
                    from typeMap in Mapper.Configuration.GetAllTypeMaps() where typeMap.DestinationType == typeof(TDTO) from pmap in typeMap.PropertyMaps 
                        select pmap).SingleOrDefault(map => string.Equals(map.DestinationMember.Name, dtoPropertyName, StringComparison.OrdinalIgnoreCase)
                    );
                //
                // "error 400": mi è stato pasato una proprietà modellata dal DTO
                //  non presente nella configurazione originaria: questa eccezione 
                //  verrà convertita in "400"
                //
                if (propertyMap == null) {
                    var message = string.Format("Invalid property '{0}': unmapped", 
                        dtoPropertyName);
                    if (Logger.IsErrorEnabled()) {
                        Logger.Error("BaseManager.Apply => DTO property '{0}' not mapped to any entity property", 
                            dtoPropertyName);
                    }

                    throw new BadRequestException(message);
                }
                return (IMappingData)new MappingData(dtoPropertyName, propertyMap, value);
            });
            // ToList runs the lazy Select here, so an unmapped key raises its exception inside Map
            // and not later, when the results are enumerated.
            return mappings.ToList();
        }

        #region FIELDERS
        /// <summary>
        /// One logger is shared by all calls.
        /// </summary>
        private static readonly ILogManager Logger = FrameworkServices.FwLogger;
        #endregion
    }
    #endregion
}
