/*
 * Turns a query result into the lookup DTOs. Map copies the current page of rows. MapMeta
 * describes each result column and marks the columns that act as keys of the lookup's entity. The
 * entity is the one named by the manager or, when the manager has no name, the query root. Both
 * methods read from a LookupMapperParams, which holds the result and the query descriptor.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AutoMapper;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.AlyCE.Services.Managers.Mappers {
    #region  ILookupMapper
    internal interface ILookupMapper {
        LookupDTO Map(LookupMapperParams @params);

        List<LookupMetaDTO> MapMeta(LookupMapperParams @params);
    }
    internal class LookupMapper : ILookupMapper {
        #region << Construtor >>
        /// <summary>
        /// The manager is required, because GetEntityName reads its EntityName on every call to
        /// MapMeta.
        /// </summary>
        internal LookupMapper(ILookupManager manager) {
            if (manager == null) {
                throw new ArgumentNullException("manager");
            }
            _manager = manager;
        }
        #endregion

        #region << IManagerMapper >>
        LookupDTO ILookupMapper.Map(LookupMapperParams @params) {
            if (@params == null) {
                throw new ArgumentNullException("params");
            }
            var result = @params.Result;
            var data = result.Data;

            // PageSize is the number of rows actually returned, not the size that was requested.
            // For example, a last page holding 7 rows gives a PageSize of 7.
            return new LookupDTO {
                PageNumber = result.PageNumber,
                PageSize = data.Count,
                Data = data
                          .Select(row => new LookupDataDTO(row)).ToList()
            };
        }
        List<LookupMetaDTO> ILookupMapper.MapMeta(LookupMapperParams @params) {
            if(@params == null){
                throw new ArgumentNullException("params");
            }
            var descriptor = @params.Descriptor;
            //
            // entity long-name identifier
            //
            string entityName = GetEntityName(descriptor);
            var selectList = descriptor.SelectList;

            return @params.Result.Columns.Select(qic => {
                // Each column alias must match exactly one select-list alias, and the comparison
                // is case-sensitive. With no match, reading Node throws a NullReferenceException.
                // With two matches, SingleOrDefault throws an InvalidOperationException.
                var node = selectList.SingleOrDefault(e => string.Equals(qic.Alias, e.Alias)).Node;
                bool isKey = IsKey(entityName, node);
                return new LookupMetaDTO(qic) {
                    IsKey = isKey
                };
            }).ToList();
        }
        #endregion


        #region << Helpers >>
        private static bool IsKey(string entityName, QueryDescriptorNode node) {
            // Only columns that belong to the chosen entity can be keys. Columns reached through
            // joined entities are never keys, even when node.IsKey is true.
            if (!string.Equals(entityName, node.EntityName)) {
                return false;
            }
            //
            // le colonne di tipo descrizione lunga non sono
            //  considerate chiave
            //
            if (node.PropertyDescriptor.PropertyDomainInfo.GEType == FormatTypeEnum.Long_Description) {
                return false;
            }
            return node.IsKey;
        }
        #endregion

        #region << Helpers 2>>
        /// <summary>
        /// The manager's EntityName, when it is set, takes precedence over the root entity of the
        /// descriptor.
        /// </summary>
        private string GetEntityName(QueryDescriptor descriptor) {
            return string.IsNullOrEmpty(_manager.EntityName)
                ? descriptor.Root.EntityName
                : _manager.EntityName;
        }
        #endregion

        #region << Fielders >>
        private readonly ILookupManager _manager;
        #endregion
    }
    #endregion
}
