/*
 * Extends BaseEntity so that properties listed in the descriptor's PropertiesLinked are held in a
 * per-instance dictionary keyed by database field name. Access by property name checks Properties
 * first and hands those to the base entity, then falls back to PropertiesLinked. Access by column
 * name sends a column to its regular property when the descriptor knows it, and to the dictionary
 * otherwise.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.DomainModel
{
  [DataContract(IsReference = true)]
  public class BaseLinkedEntity : BaseEntity
  {

    /// <summary>
    /// Not marked DataMember, so the DataContract serializer does not carry linked values.
    /// </summary>
    readonly Dictionary<string, object> _linkedProperty = new Dictionary<string, object>();
    public object GetPropertyLinked(string colName)
    {
      // The indexer throws KeyNotFoundException for a column that has never been set.
      return _linkedProperty[colName];
    }

    public void SetPropertyLinked(string colName, object value)
    {
      _linkedProperty[colName] = value;
    }

    IPropertyDescriptor GetPropertyByColName(string colName)
    {
      return CurrentEntityDescriptor.Properties.FindByCol(colName);
    }

    public override void SetPropertyValue(string propertyName, object value)
    {
      if (CurrentEntityDescriptor.Properties.Find(propertyName) != null)
      {
        base.SetPropertyValue(propertyName, value);
        return;
      }
      var p = CurrentEntityDescriptor.PropertiesLinked.Find(propertyName);
      // A name found in neither list is ignored silently here, while the getter throws.
      if (p != null)
        SetPropertyLinked(p.PropertyDBMapDescriptor.FieldName, value);
    }

    public override object GetPropertyValue(string propertyName)
    {

      if (CurrentEntityDescriptor.Properties.Find(propertyName) != null)
        return base.GetPropertyValue(propertyName);

      var p = CurrentEntityDescriptor.PropertiesLinked.Find(propertyName);
      if (p != null)
        return GetPropertyLinked(p.PropertyDBMapDescriptor.FieldName);

      // Thrown for any name found in neither Properties nor PropertiesLinked.
      throw new ArgumentNullException(string.Format("propertyName non esistente {0}", propertyName));
    }

    public void SetColumnValue(string colName, object value)
    {
      var p = GetPropertyByColName(colName);
      if (p != null)
      {
        base.SetPropertyValue(p.PropertyName, value);
        return;
      }
      // PropertiesLinked is not checked here, so any column name unknown to Properties is accepted
      // and stored.
      SetPropertyLinked(colName, value);
    }

    public object GetColumnValue(string colName)
    {
      var p = GetPropertyByColName(colName);
      if (p != null)
        return base.GetPropertyValue(p.PropertyName);
      return GetPropertyLinked(colName);
    }
  }
}
