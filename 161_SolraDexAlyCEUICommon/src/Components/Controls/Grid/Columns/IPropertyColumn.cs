/*
 * Column that exposes a metadata property descriptor.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns
{
  using SolraDex.AlyCE.MetaData.Descriptors;

  public interface IPropertyColumn
  {
    IPropertyDescriptor PropertyDescriptor { get; }
  }
}
