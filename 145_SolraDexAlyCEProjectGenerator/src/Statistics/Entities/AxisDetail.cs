/*
 * Holds the text description of one chart axis.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Entities
{
    public class AxisDetail
    {
        public string Description { get; set; }
    }
}
