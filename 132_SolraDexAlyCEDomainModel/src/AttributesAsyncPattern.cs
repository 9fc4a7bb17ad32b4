/*
 * Defines attributes that tag a method with the name of a property, or with a list of property
 * names, for code that looks for these markers on methods. Five of the seven classes are marked
 * Obsolete with the error flag set, so any use of them stops compilation. Only the adjustment and
 * suggestion invoker attributes can still be applied, and AttributeUsage limits them to methods.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace SolraDex.AlyCE.DomainModel
{
  /// <summary>
  /// Adds nothing to IDAttribute except a public constructor, since the base constructor is
  /// protected.
  /// </summary>
  [Obsolete("non usare", true)]
  public sealed class BusinessIDAttribute : IDAttribute
  {
    public BusinessIDAttribute(string id)
      : base(id)
    {
    }
  }

  [Obsolete("non usare", true)]
  public abstract class IDAttribute : Attribute
  {
    /// <summary>
    /// The setter is public, so ID can also be set as a named argument where the attribute is
    /// applied.
    /// </summary>
    public string ID { get; set; }
    protected IDAttribute(string id)
    {
      ID = id;
    }
  }

  [AttributeUsage(AttributeTargets.Method)]
  public sealed class SetDependentAdjustmentInvokerAttribute : Attribute
  {
    /// <summary>
    /// The setter is private, so the name is fixed by the constructor argument.
    /// </summary>
    public string PropertyName { get; private set; }

    public SetDependentAdjustmentInvokerAttribute(string propertyName)
    {
      PropertyName = propertyName;
    }
  }

  [AttributeUsage(AttributeTargets.Method)]
  public sealed class SetDependentSuggestionInvokerAttribute : Attribute
  {
    public string PropertyName { get; private set; }

    public SetDependentSuggestionInvokerAttribute(string propertyName)
    {
      PropertyName = propertyName;
    }
  }

  [AttributeUsage(AttributeTargets.Method)]
  [Obsolete("non usare", true)]
  public sealed class SetDependentSuggestionAsyncInvokerAttribute : Attribute
  {
    public string PropertyName { get; private set; }

    public SetDependentSuggestionAsyncInvokerAttribute(string propertyName)
    {
      PropertyName = propertyName;
    }
  }

  [AttributeUsage(AttributeTargets.Method)]
  [Obsolete("non usare", true)]
  public sealed class SetDependentAdjustmentAsyncInvokerAttribute : Attribute
  {
    public string PropertyName { get; private set; }

    public SetDependentAdjustmentAsyncInvokerAttribute(string propertyName)
    {
      PropertyName = propertyName;
    }
  }

  [AttributeUsage(AttributeTargets.Method)]
  [Obsolete("non usare", true)]
  public sealed class ConclusiveMethodAttribute : Attribute
  {
    public IEnumerable<string> PropertyNameCollection { get; private set; }

    public ConclusiveMethodAttribute(params string[] propertyNameArray)
    {
      // ToList copies the params array, so later changes to the caller's array are not seen here;
      // a null array passed explicitly throws.
      PropertyNameCollection = propertyNameArray.ToList();
    }
  }
}
