/*
 * Exposes switches for showing the recent and frequent jump list categories.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Services
{
    public interface IJumpListService
    {
        bool ShowRecentCategory { get; set; }

        bool ShowFrequentCategory { get; set; }
    }
}
