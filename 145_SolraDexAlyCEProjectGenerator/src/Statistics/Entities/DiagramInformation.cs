/*
 * Describes a chart: its titles and the statistics rules that produce its series.
 * StatisticsProvider copies the rules when it is constructed.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Entities
{
    public class DiagramInformation<TX, TY> where TX : struct
        where TY : struct
    {
        public DiagramInformation()
        {
            // Rules starts empty and cannot be replaced, so callers add rules to this set.
            Rules = new HashSet<IStatisticsRule<TX,TY>>();
        }

        public string Title { get; set; }

        public string XTitle { get; set; }

        public string YTitle { get; set; }

        public ICollection<IStatisticsRule<TX, TY>> Rules { get; private set; }
    }
}
