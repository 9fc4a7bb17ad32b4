using System.Runtime.Serialization;
using SolraDex.AlyCE.Common;

namespace SolraDex.AlyCE.UI.Common.Models
{
    /// <summary>
    /// What a lookup program receives and hands back: the lookup's name and the filters in force.
    /// IdVoceTS names the program that serves the DTO.
    /// </summary>
    [DataContract]
    public abstract class BaseLookupDTO
    {
        public abstract string IdVoceTS { get; }

        [DataMember]
        public string LookupName { get; set; }

        [DataMember]
        public SearchGroup Filters { get; set; }

        /// <summary>
        /// Replaces the filters carried by the DTO.
        /// </summary>
        public void OverrideFiltersStatus(SearchGroup filters)
        {
            Filters = filters;
        }

        public void OverrideFiltersStatus(FilterInfo filterInfo)
        {
            Filters = filterInfo == null ? null : filterInfo.Filters;
        }

        public override string ToString()
        {
            return string.Format("{0}: {1}, {2}: {3}", "LookupName", LookupName, "Filters", Filters);
        }
    }
}
