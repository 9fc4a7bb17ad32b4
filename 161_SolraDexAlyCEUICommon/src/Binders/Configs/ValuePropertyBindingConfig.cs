/*
 * Binding config for a value control's value, two-way and string by default, that also copies a
 * validation path onto the control just before the binding is applied.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System;
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Components;
  using SolraDex.AlyCE.UI.Common.Components.Controls;

  public class ValuePropertyBindingConfig : BasePropertyWithRuleBindingConfig
  {
    public ValuePropertyBindingConfig(string bindingPath)
      : this(bindingPath, BindingMode.TwoWay)
    { }

    public ValuePropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      :this(bindingPath, bindingMode, typeof(string))
    { }

    public ValuePropertyBindingConfig(string bindingPath, Type bindingType)
      : this(bindingPath, BindingMode.TwoWay, bindingType)
    {  }

    public ValuePropertyBindingConfig(string bindingPath, BindingMode bindingMode, Type bindingType)
      : base(BaseValueControl.ValueProperty, bindingPath, bindingMode, bindingType)
    { }

    /// <summary>
    /// Copied as is, null included, onto the control by BeforeApply.
    /// </summary>
    public string ValidationPath { get; set; }

    /// <summary>
    /// Runs the base step first and then casts the component, so the component must be a
    /// BaseValueControl or an InvalidCastException is thrown.
    /// </summary>
    public override void BeforeApply(BaseComponent component)
    {
      base.BeforeApply(component);
      ((BaseValueControl)component).ValidationPath = this.ValidationPath;
    }
  }
}
