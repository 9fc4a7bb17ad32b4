/*
 * Abstract base for data-contract UI messages that name a target control; the name is fixed at
 * construction and drives equality, hashing and text form.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.UI.Common.Messages
{
  [DataContract]
  public abstract class UIAction
  {
    private readonly string _control;

    protected UIAction(string control)
    {
      // Empty names are rejected too, with the same exception type as null.
      if (string.IsNullOrEmpty(control))
      {
        throw new ArgumentNullException("control");
      }
      _control = control;
    }

    [DataMember]
    public string Control
    {
      get { return _control; }
    }

    protected bool Equals(UIAction other)
    {
      return string.Equals(_control, other._control);
    }

    public override bool Equals(object obj)
    {
      if (obj == null)
      {
        return false;
      }

      if (ReferenceEquals(this, obj))
      {
        return true;
      }

      // Runtime types must match exactly, so two different subclasses naming the same control stay
      // unequal.
      if (obj.GetType() != GetType())
      {
        return false;
      }

      return Equals((UIAction) obj);
    }

    public override int GetHashCode()
    {
      return _control != null ? _control.GetHashCode() : 0;
    }

    public override string ToString()
    {
      return string.Format("Control: {0}", Control);
    }
  }
}
