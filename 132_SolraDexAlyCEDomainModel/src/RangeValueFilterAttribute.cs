using System;

namespace SolraDex.AlyCE.DomainModel
{
  /// <summary>
  /// Use to define a filtering method for all the properties that have a rangeValue
  /// </summary>
  [Obsolete("non usare", true)]
  [AttributeUsage(AttributeTargets.Method)]
  public sealed class RangeValueFilterAttribute : Attribute
  {
    /// <summary>
    /// Initializes a new instance of the <see cref="RangeValueFilterAttribute" /> class.
    /// </summary>
    /// <param name="propertyName">Nome proprietà Filtrata.</param>
    public RangeValueFilterAttribute(string propertyName)
    {
      PropertyName = propertyName;
    }
    /// <summary>
    /// Property
    /// </summary>
    public string PropertyName { get; private set; }
  }
}
