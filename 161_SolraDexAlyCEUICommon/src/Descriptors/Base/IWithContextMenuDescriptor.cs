/*
 * Descriptor with a settable context menu descriptor.
 */
namespace SolraDex.AlyCE.UI.Common.Descriptors.Base
{
  using SolraDex.AlyCE.UI.Common.Descriptors.Menu;

  public interface IWithContextMenuDescriptor
  {
    BRIRENEXContextMenuDescriptor ContextMenu
    {
      get;
      set;
    }
  }
}
