/*
 * Defines an article-status entity whose identity is the numeric IndStato, with Descr as a free
 * description. A nested key type reads and writes IndStato through to its owning entity when it
 * has one, and otherwise keeps its own copy. Equals applies the base comparison, then IndStato,
 * then the base rule for added items, and finally an optional extension hook; GetHashCode follows
 * the same fields so equal entities hash alike. A static constructor registers the validations
 * class with TypeDescriptor, and two nested static classes map property names to storage names.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Shared.Contracts;
using System.Runtime.Serialization;
namespace SolraDex.Alyante.MG_TabelleModulo
{
  [DataContract(IsReference = true)]
  [MetadataType(typeof(StatoArticoloMG_Validations))]
  public class StatoArticoloMG : SolraDex.AlyCE.DomainModel.BaseEntity, SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<StatoArticoloMG.StatoArticoloMGKey>
  {

    private String _descr;
    /// <summary>
    /// Descr is left out of Equals and GetHashCode, so two entities that differ only in description
    /// compare equal. The setter raises notifications only on a real change, and object.Equals
    /// treats null to null as no change.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
    public String Descr 
    {
      get
      {
        return _descr;
      }

      set
      {
        if (object.Equals(value, _descr) == false) 
        {
          OnPropertyChanging("Descr");
          _descr = value;

          OnPropertyChanged("Descr");
        }
      }
    }

    private decimal _indStato = default(decimal);
    /// <summary>
    /// IndStato is the only field compared and hashed. This setter does not touch CurrentKey,
    /// because an owned key reads straight through to this property.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory]
    [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2, 0)]
    public decimal IndStato 
    {
      get
      {
        return _indStato;
      }

      set
      {
        if (object.Equals(value, _indStato) == false) 
        {
          OnPropertyChanging("IndStato");
          _indStato = value;

          OnPropertyChanged("IndStato");
        }
      }
    }

    /// <summary>
    /// Gives a typed view of the base key; the cast holds for keys built by either CreateKey
    /// overload, since both return a StatoArticoloMGKey.
    /// </summary>
    public new StatoArticoloMGKey CurrentKey
    {
      get
      {
        return (StatoArticoloMGKey)((SolraDex.AlyCE.DomainModel.IEntityWithKey)this).CurrentKey;
      }
    }

    /// <summary>
    /// Registers the validations class as metadata once per type, so the attributes declared there
    /// are seen through TypeDescriptor lookups on this entity.
    /// </summary>
    static StatoArticoloMG()
    {
      TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(StatoArticoloMG), typeof(StatoArticoloMG_Validations)), typeof(StatoArticoloMG));
    }


    /// <summary>
    /// The cast below is reached only after the base check passes. The extension step runs only
    /// when the instance implements ICanExtendEntityEquals for this type.
    /// </summary>
    public override bool Equals(object obj)
    {
      if (base.Equals(obj) == false) 
      {
        return false;
      }

      StatoArticoloMG other = (StatoArticoloMG)obj;
      if (object.Equals(this.IndStato, other.IndStato) == false) 
      {
        return false;
      }

      if (base.CustomEqualityEvaluationForAddedItems(other) == false)
      {
        return false;
      }

      SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<StatoArticoloMG> extendedObj = this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<StatoArticoloMG>;
      if (extendedObj == null)
      {
        return true;
      }

      return extendedObj.ExtendEquals(other);
    }

    /// <summary>
    /// Hashes only IndStato, matching Equals; when the extension interface is present its hash is
    /// XORed in, so ExtendGetHashCode has to agree with ExtendEquals.
    /// </summary>
    public override int GetHashCode()
    {
      int result = this.IndStato.GetHashCode();
      SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<StatoArticoloMG> extendedObj = this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<StatoArticoloMG>;
      if (extendedObj == null)
      {
        return result;
      }

      return result ^ extendedObj.ExtendGetHashCode();
    }

    /// <summary>
    /// Handles a null left operand itself, so null == null is true and null == entity is false
    /// without calling Equals.
    /// </summary>
    public static bool operator == (StatoArticoloMG obj, StatoArticoloMG other) 
    {
      if( ((object)obj) == null) 
      {
        return ((object)other) == null;
      }

      return obj.Equals(other);
    }

    public static bool operator != (StatoArticoloMG obj, StatoArticoloMG other)
    {
      return (obj == other) == false;
    }
    public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
    {
      return new StatoArticoloMG.StatoArticoloMGKey();
    }
    public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(SolraDex.AlyCE.DomainModel.IEntity currentEntity)
    {
      return new StatoArticoloMG.StatoArticoloMGKey((StatoArticoloMG)currentEntity);
    }
    /// <summary>
    /// Single-part key: with an EntityOwner every read and write goes to the owning entity, so the
    /// key and its owner cannot disagree; without one, _indStato is the value.
    /// </summary>
    [DataContract(IsReference = true)]
    public class StatoArticoloMGKey : SolraDex.AlyCE.DomainModel.BaseKey
    {

      private decimal _indStato;

      [DataMember]
      public decimal IndStato
      {
        get
        {
          if (base.EntityOwner != null)
          {
            return ((StatoArticoloMG)base.EntityOwner).IndStato;
          }

          return _indStato;
        }

        set
        {
          // The private copy is updated even when owned, so it tracks the last value written
          // through the key.
          _indStato = value;
          if (base.EntityOwner != null)
          {
            ((StatoArticoloMG)base.EntityOwner).IndStato = value;
          }
        }
      }
      public StatoArticoloMGKey()
      {
      }
      public StatoArticoloMGKey(StatoArticoloMG currentEntity) : base(currentEntity)
      {
      }
    }
    /// <summary>
    /// Property names as strings, for code that refers to members by name.
    /// </summary>
    public static class Informations
    {
      public const String EntityName = "StatoArticoloMG";
      public const String EntitySetName = "StatoArticoloMGSet";
      public const String Descr = "Descr";
      public const String IndStato = "IndStato";
    }

    /// <summary>
    /// Table name and the column each property maps to.
    /// </summary>
    public static class DatabaseInformations
    {
      public const String TableName = "MG6W_STATIART";
      public const String Descr = "MG6W_DESCR";
      public const String IndStato = "MG6W_INDSTATO";
    }
  }
}
