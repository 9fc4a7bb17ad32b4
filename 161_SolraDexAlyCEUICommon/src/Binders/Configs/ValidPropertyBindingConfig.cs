/*
 * Rule-based binding config for the component valid flag, one-way and bool by default.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System;
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Components;
  
  /// <summary>
  /// The true argument turns any use of this class into a compile error, not a warning.
  /// </summary>
  [Obsolete("non usare, ma implementare piuttosto IDataErrorInfo nel ViewModel", true)]
  public class ValidPropertyBindingConfig : BasePropertyWithRuleBindingConfig
  {
    public ValidPropertyBindingConfig(string bindingPath)
      : this(bindingPath, BindingMode.OneWay)
    { }

    public ValidPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      : base(BaseComponent.ValidProperty, bindingPath, bindingMode, typeof(bool))
    { }
  }
}
