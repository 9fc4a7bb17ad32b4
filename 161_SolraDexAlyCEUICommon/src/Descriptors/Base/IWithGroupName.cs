/*
 * Descriptor with a settable group name.
 */
namespace SolraDex.AlyCE.UI.Common.Descriptors.Base
{
  public interface IWithGroupName
  {
    string GroupName { get; set; }
  }
}
