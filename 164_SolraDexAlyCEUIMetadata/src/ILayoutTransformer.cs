using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Metadata
{
    /// <summary>
    /// Represents UI layout transformer - converts layout descriptor to form descriptor
    /// </summary>
    public interface ILayoutTransformer
    {
        /// <summary>
        /// Transforms layout descriptor into specific form descriptor
        /// </summary>
        /// <returns>new form descriptor based on layout descriptor</returns>
        IFormDescriptor Transform();
    }
}
