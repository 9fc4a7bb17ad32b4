namespace SolraDex.AlyCE.Presentation.Manager
{
    /// <summary>
    /// The presentation layer's manager, registered as a singleton by PresentationBootstrapper.
    /// </summary>
    public interface IPresentationManager
    {
    }

    public class PresentationManager : IPresentationManager
    {
    }
}
