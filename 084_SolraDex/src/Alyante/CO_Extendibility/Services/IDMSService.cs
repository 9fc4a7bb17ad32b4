namespace SolraDex.Alyante.CO_Extendibility.Services
{
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Shared.Contracts.Services;

    /// <summary>
    /// The document-archive (DMS) service of CO_Extendibility: BizFactory.CreateService finds its
    /// class DMSService in SolraDex.Alyante.Biz.CO_Extendibility by this assembly's name.
    /// </summary>
    public interface IDMSService : IDMSServiceContract, IServiceActivation
    {
    }

    /// <summary>
    /// The archive actions that the DMS service asks of the service bus (IComWrapper.ExecuteSBUSAction).
    /// </summary>
    public enum ArchiveOperations
    {
        ShowExternalKNOSArchive
    }
}
