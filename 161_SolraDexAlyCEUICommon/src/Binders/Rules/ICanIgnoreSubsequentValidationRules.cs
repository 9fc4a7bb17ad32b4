/*
 * Validation rule that reports, for a given value, whether to ignore subsequent rules.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Rules
{
  public interface ICanIgnoreSubsequentValidationRules
  {
    bool IgnoreSubsequentValidationRules(object value);
  }
}
