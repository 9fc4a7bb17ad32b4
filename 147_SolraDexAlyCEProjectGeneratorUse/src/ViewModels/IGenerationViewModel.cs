namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels
{
    /// <summary>
    /// An option page that starts a generation.
    /// </summary>
    public interface IGenerationViewModel
    {
    }
}
