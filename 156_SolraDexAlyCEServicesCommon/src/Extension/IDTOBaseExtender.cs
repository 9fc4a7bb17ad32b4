using SolraDex.AlyCE.Extension;

namespace SolraDex.AlyCE.Services.Common.Extension
{
    /// <summary>
    /// A plug-in extender bound to the DTO type it extends.
    /// </summary>
    public interface IDTOBaseExtender<TDTO> : IPluginExtension
        where TDTO : IDTO
    {
    }
}
