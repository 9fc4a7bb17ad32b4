/*
 * Validation rule able to mark a control that supports dirty marking.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Rules
{
  using SolraDex.AlyCE.UI.Common.Components.Controls;

  public interface IMarkAsDirtyValidationRule
  {
    void MarkAsDirty (ISupportsMarkAsDirty control);
  }
}
