/*
 * Records the value each property had before its first change, so callers can read original
 * values, test which properties changed and roll them back. OnPropertyChanging fills
 * OriginalValues while tracking is on. Tracking starts off and is switched on only after the base
 * InitializeWithDefaults runs, so default values are not recorded as changes. Undo writes the
 * stored values back into DB-mapped properties of a Modified entity and then marks it Unchanged.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel.ComponentModel.ValidationState;
using SolraDex.AlyCE.Shared.Collections.Communication;

namespace SolraDex.AlyCE.DomainModel
{
  [DataContract(IsReference = true)]
  [KnownType(typeof(State))]
  public class BaseOriginalValueTrackingEntity : BaseEntity, IOriginalValueTrackingEntity, IDirtyOriginalValueTrackingEntity
  {

    /// <summary>
    /// Questo dizionario contiene i valori originali delle proprietà modificate
    /// </summary>
    [DataMember(Name = "OriginalValues")]
    internal SerializableDictionary<string, object> OriginalValues { get; set; }

    public BaseOriginalValueTrackingEntity()
    {
      // Tracking is off here, so values set before InitializeWithDefaults leave OriginalValues
      // empty.
      OriginalValues = new SerializableDictionary<string, object>();
      ((IOriginalValueTrackingEntity)this).IsTrackingOriginalValueEnabled = false;
    }

    protected override void OnPropertyChanging(string propertyName)
    {

      object o;
      // Only the first change to a property is stored, because later changes find the key already
      // present. Changes to the two state properties are never tracked.
      if (
        IsOriginalValueTrackingEnabled()
        && !StatePropertyName.Equals(propertyName, StringComparison.Ordinal)
        && !InternalStatePropertyName.Equals(propertyName, StringComparison.Ordinal)
        && !OriginalValues.TryGetValue(propertyName, out o))
      {
        // The value is read before the base handler runs, so it is the value the property holds
        // before this change.
        OriginalValues.Add(propertyName, GetPropertyValue(propertyName));
      }

      base.OnPropertyChanging(propertyName);

    }

    bool IsOriginalValueTrackingEnabled()
    {
      return ((IOriginalValueTrackingEntity)this).IsTrackingOriginalValueEnabled;
    }

    [DataMember(Name = "IsTrackingOriginalValueEnabled")]
    bool IOriginalValueTrackingEntity.IsTrackingOriginalValueEnabled { get; set; }

    /// <summary>
    /// A missing entry and a stored null both return default(TValue). A stored value of another
    /// type makes the cast throw InvalidCastException.
    /// </summary>
    public TValue GetOriginalValue<TValue>(string propertyName)
    {
      object values = null;
      if (!OriginalValues.TryGetValue(propertyName, out values) || values == null)
      {
        // Se il nome della proprietà é impostata  con valore null
        // restituisco subito null
        return default(TValue);
      }
      return (TValue)values;
    }

    /// <summary>
    /// A stored null counts as absent. For example, an original value of null and a current value
    /// of 5 returns 5.
    /// </summary>
    public TValue GetOriginalOrCurrentValue<TValue>(string propertyName)
    {
      object originalValue = null;
      if (OriginalValues.TryGetValue(propertyName, out originalValue) && originalValue != null)
      {
        return (TValue)originalValue;
      }
      return (TValue)GetPropertyValue(propertyName);
    }

    /// <summary>
    /// Stays true once a property has been recorded, even if it is later set back to its original
    /// value.
    /// </summary>
    public bool HasValueChanged(string propertyName)
    {
      object value;
      return (OriginalValues.TryGetValue(propertyName, out value));
    }

    public override void InitializeWithDefaults()
    {
      base.InitializeWithDefaults();
      ((IOriginalValueTrackingEntity)this).IsTrackingOriginalValueEnabled = true;
    }

    void IDirtyOriginalValueTrackingEntity.SetOriginalValue<TValue>(string propertyName, TValue originalValue)
    {
      // Add throws ArgumentException if the property already has an original value.
      OriginalValues.Add(propertyName, originalValue);
    }

    void IDirtyOriginalValueTrackingEntity.ClearAllOriginalValues()
    {
      if (OriginalValues != null)
      {
        OriginalValues.Clear();
      }
    }

    public void Undo()
    {

      // Entities in any other state are left unchanged.
      if (State != State.Modified) return;
      foreach (var p in CurrentEntityDescriptor.Properties)
      {
        // Properties that are not DB-mapped keep their current values.
        if (!p.IsDBMapped)
          continue;
        var nameValueKey = p.PropertyName;
        if (HasValueChanged(nameValueKey))
        {
          var origValueKey = GetOriginalValue<object>(nameValueKey);
          SetPropertyValue(nameValueKey, origValueKey);
        }
      }
      State = State.Unchanged;

    }

  }

}
