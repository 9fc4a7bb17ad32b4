/*
 * Describes one lookup column for clients, either filled by a serializer or built from a
 * QueryIdentifierColumn.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;

using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    [DataContract(Namespace = "")]
    public class LookupMetaDTO
    {
        public LookupMetaDTO()
        {
        }

        /// <summary>
        /// Copies alias, description, hidden flag and the short name of column.Type, which must be
        /// non-null; IsKey is not taken from the column and stays false. Range values become new
        /// LookupRangeValueItemDTO items, and a null source list stays null rather than empty.
        /// </summary>
        public LookupMetaDTO(QueryIdentifierColumn column)
        {
            if (null == column) throw new ArgumentNullException("column");

            Alias = column.Alias;
            Description = column.Description;
            Hidden = column.Hidden;
            TypeName = column.Type.Name;

            var rangeValueList = column.RangeValueList;
            if (null != rangeValueList)
            {
                RangeValueList = rangeValueList.Select(r => new LookupRangeValueItemDTO { Value = r.Value, Description = r.Description }).ToList();
            }
            else RangeValueList = null;
        }

        [DataMember]
        public string Alias { get; set; }

        [DataMember]
        public string Description { get; set; }

        [DataMember]
        public bool IsKey { get; set; }

        [DataMember]
        public bool Hidden { get; set; }

        [DataMember]
        public string TypeName { get; set; }

        [DataMember]
        public List<LookupRangeValueItemDTO> RangeValueList { get; set; }

        public override string ToString()
        {
            return String.Format("Alias: {0}, IsKey: {1}, Hidden: {2}", Alias, IsKey, Hidden);
        }
    }
}
