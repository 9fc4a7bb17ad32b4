/*
 * Defines an article sub-code entity that lives under a ConfigArticoloMG parent and is identified
 * by DittaCg18, ProgRMg6f and Subcodice. While attached, the first two parts are read live from
 * the parent's DittaCg18 and ProgR, and the private fields only cache them. Setting Parent copies
 * those values in quietly; detached, the fields are the values, and their setters push changes
 * into the key. The nested key reads and writes each part through to its owning entity. Equality
 * and hashing use the three key parts.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Shared.Contracts;
using System.Runtime.Serialization;
namespace SolraDex.Alyante.MG_TabelleModulo
{
  [DataContract(IsReference = true)]
  [MetadataType(typeof(SubCodiceArticoloMG_Validations))]
  public class SubCodiceArticoloMG : SolraDex.AlyCE.DomainModel.BaseEntity, SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<SubCodiceArticoloMG.SubCodiceArticoloMGKey>
  {

    private String _descr;
    /// <summary>
    /// Descr is not part of identity; notifications fire only on a real change.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(36)]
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

    private decimal _dittaCg18 = default(decimal);
    /// <summary>
    /// Internal with a private setter, so it changes only through Parent or the key. While a parent
    /// is attached, every read returns the parent's DittaCg18 and the field is ignored; detached,
    /// the field is the value.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory]
    [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(5, 0)]
    internal decimal DittaCg18 
    {
      get
      {
        if (this.Parent != null)
        {
          return (decimal)Parent.GetPropertyValue("DittaCg18");
        }
        else
        {
          return _dittaCg18;
        }
      }

      // Only a detached entity raises notifications and writes into CurrentKey; an attached one
      // just stores the field silently. The key write does not loop: an owned key writes back
      // here, but by then _dittaCg18 already equals the value, so the else branch ends the round
      // trip.
      private set
      {
        if (object.Equals(value, _dittaCg18) == false && this.Parent == null)
        {
          OnPropertyChanging("DittaCg18");
          _dittaCg18 = value;
          CurrentKey.DittaCg18 = value;
          
          OnPropertyChanged("DittaCg18");
        }
        else
        {
          _dittaCg18 = value;
        }
      }
    }

    private decimal? _idmediaCg99;
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(12, 0)]
    public decimal? IdmediaCg99 
    {
      get
      {
        return _idmediaCg99;
      }

      set
      {
        if (object.Equals(value, _idmediaCg99) == false) 
        {
          OnPropertyChanging("IdmediaCg99");
          _idmediaCg99 = value;

          OnPropertyChanged("IdmediaCg99");
        }
      }
    }

    private decimal _progRMg6f = default(decimal);
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory]
    [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2, 0)]
    internal decimal ProgRMg6f 
    {
      // Same pattern as DittaCg18, except that the parent's property is named ProgR, not
      // ProgRMg6f.
      get
      {
        if (this.Parent != null)
        {
          return (decimal)Parent.GetPropertyValue("ProgR");
        }
        else
        {
          return _progRMg6f;
        }
      }

      private set
      {
        if (object.Equals(value, _progRMg6f) == false && this.Parent == null)
        {
          OnPropertyChanging("ProgRMg6f");
          _progRMg6f = value;
          CurrentKey.ProgRMg6f = value;
          
          OnPropertyChanged("ProgRMg6f");
        }
        else
        {
          _progRMg6f = value;
        }
      }
    }

    /// <summary>
    /// The one key part held by this entity itself; its setter leaves CurrentKey alone, because an
    /// owned key reads it through this property.
    /// </summary>
    private String _subcodice;
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(25)]
    public String Subcodice 
    {
      get
      {
        return _subcodice;
      }

      set
      {
        if (object.Equals(value, _subcodice) == false) 
        {
          OnPropertyChanging("Subcodice");
          _subcodice = value;

          OnPropertyChanged("Subcodice");
        }
      }
    }

    /// <summary>
    /// Stored as the base ParentEntity; the getter returns null when the parent is not a
    /// ConfigArticoloMG.
    /// </summary>
    [DataMember]
    public ConfigArticoloMG Parent
    {
      get
      {
        return ((SolraDex.AlyCE.DomainModel.IEntity)this).ParentEntity as ConfigArticoloMG;
      }

      internal set
      {
        if (object.Equals(value, ((SolraDex.AlyCE.DomainModel.IEntity)this).ParentEntity) == false)
        {
          OnPropertyChanging("Parent");
          ((SolraDex.AlyCE.DomainModel.IEntity)this).ParentEntity = value;
          // ParentEntity is already set here, so both private setters take their quiet branch: no
          // notifications and no key write. Setting null skips the copy, so a detached entity
          // keeps the last parent's values. The parent must return boxed decimals for both names,
          // because unboxing anything else throws.
          if(value != null)
          {
            DittaCg18 = (decimal)Parent.GetPropertyValue("DittaCg18");
            ProgRMg6f = (decimal)Parent.GetPropertyValue("ProgR");
          }
          OnPropertyChanged("Parent");
        }
      }
    }

    /// <summary>
    /// Typed view of the base key; both CreateKey overloads build a SubCodiceArticoloMGKey.
    /// </summary>
    public new SubCodiceArticoloMGKey CurrentKey
    {
      get
      {
        return (SubCodiceArticoloMGKey)((SolraDex.AlyCE.DomainModel.IEntityWithKey)this).CurrentKey;
      }
    }

    /// <summary>
    /// Registers the validations class once per type, so TypeDescriptor lookups see its attributes.
    /// </summary>
    static SubCodiceArticoloMG()
    {
      TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(SubCodiceArticoloMG), typeof(SubCodiceArticoloMG_Validations)), typeof(SubCodiceArticoloMG));
    }


    /// <summary>
    /// DittaCg18 and ProgRMg6f come from the parent when attached. Two children with the same
    /// Subcodice therefore compare equal under parents whose DittaCg18 and ProgR match. Descr,
    /// IdmediaCg99 and Parent itself are ignored.
    /// </summary>
    public override bool Equals(object obj)
    {
      if (base.Equals(obj) == false) 
      {
        return false;
      }

      SubCodiceArticoloMG other = (SubCodiceArticoloMG)obj;
      if (object.Equals(this.DittaCg18, other.DittaCg18) == false) 
      {
        return false;
      }
      if (object.Equals(this.ProgRMg6f, other.ProgRMg6f) == false) 
      {
        return false;
      }
      if (object.Equals(this.Subcodice, other.Subcodice) == false) 
      {
        return false;
      }

      if (base.CustomEqualityEvaluationForAddedItems(other) == false)
      {
        return false;
      }

      SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SubCodiceArticoloMG> extendedObj = this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SubCodiceArticoloMG>;
      if (extendedObj == null)
      {
        return true;
      }

      return extendedObj.ExtendEquals(other);
    }

    public override int GetHashCode()
    {
      // XOR of the three key parts, with a null Subcodice contributing 0. Because XOR is
      // symmetric, DittaCg18 1 with ProgRMg6f 2 hashes like 2 with 1, a collision that Equals
      // still tells apart.
      int result = this.DittaCg18.GetHashCode() ^ this.ProgRMg6f.GetHashCode() ^ (this.Subcodice != null ? this.Subcodice.GetHashCode() : 0);
      SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SubCodiceArticoloMG> extendedObj = this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SubCodiceArticoloMG>;
      if (extendedObj == null)
      {
        return result;
      }

      return result ^ extendedObj.ExtendGetHashCode();
    }

    /// <summary>
    /// A null left operand is handled here, so null == null is true without calling Equals.
    /// </summary>
    public static bool operator == (SubCodiceArticoloMG obj, SubCodiceArticoloMG other) 
    {
      if( ((object)obj) == null) 
      {
        return ((object)other) == null;
      }

      return obj.Equals(other);
    }

    public static bool operator != (SubCodiceArticoloMG obj, SubCodiceArticoloMG other)
    {
      return (obj == other) == false;
    }
    public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
    {
      return new SubCodiceArticoloMG.SubCodiceArticoloMGKey();
    }
    public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(SolraDex.AlyCE.DomainModel.IEntity currentEntity)
    {
      return new SubCodiceArticoloMG.SubCodiceArticoloMGKey((SubCodiceArticoloMG)currentEntity);
    }
    /// <summary>
    /// Three-part key that writes through to the owning entity when there is one. Writes to
    /// DittaCg18 or ProgRMg6f reach private setters whose field the getter ignores while a parent
    /// is attached, so on an attached entity those key writes only change the cached field.
    /// </summary>
    [DataContract(IsReference = true)]
    public class SubCodiceArticoloMGKey : SolraDex.AlyCE.DomainModel.BaseKey
    {

      private decimal _dittaCg18;
      private decimal _progRMg6f;
      private String _subcodice;

      [DataMember]
      public decimal DittaCg18
      {
        get
        {
          if (base.EntityOwner != null)
          {
            return ((SubCodiceArticoloMG)base.EntityOwner).DittaCg18;
          }

          return _dittaCg18;
        }

        set
        {
          _dittaCg18 = value;
          if (base.EntityOwner != null)
          {
            ((SubCodiceArticoloMG)base.EntityOwner).DittaCg18 = value;
          }
        }
      }
      [DataMember]
      public decimal ProgRMg6f
      {
        get
        {
          if (base.EntityOwner != null)
          {
            return ((SubCodiceArticoloMG)base.EntityOwner).ProgRMg6f;
          }

          return _progRMg6f;
        }

        set
        {
          _progRMg6f = value;
          if (base.EntityOwner != null)
          {
            ((SubCodiceArticoloMG)base.EntityOwner).ProgRMg6f = value;
          }
        }
      }
      [DataMember]
      public String Subcodice
      {
        get
        {
          if (base.EntityOwner != null)
          {
            return ((SubCodiceArticoloMG)base.EntityOwner).Subcodice;
          }

          return _subcodice;
        }

        set
        {
          // Writing through calls the entity's public Subcodice setter, which raises change
          // notifications.
          _subcodice = value;
          if (base.EntityOwner != null)
          {
            ((SubCodiceArticoloMG)base.EntityOwner).Subcodice = value;
          }
        }
      }
      public SubCodiceArticoloMGKey()
      {
      }
      public SubCodiceArticoloMGKey(SubCodiceArticoloMG currentEntity) : base(currentEntity)
      {
      }
    }
    /// <summary>
    /// Parent appears as a property name but has no column below. ProgRMg6f names this entity's
    /// property, while the parent exposes the same value as ProgR.
    /// </summary>
    public static class Informations
    {
      public const String EntityName = "SubCodiceArticoloMG";
      public const String EntitySetName = "SubCodiceArticoloMGSet";
      public const String Descr = "Descr";
      public const String DittaCg18 = "DittaCg18";
      public const String IdmediaCg99 = "IdmediaCg99";
      public const String ProgRMg6f = "ProgRMg6f";
      public const String Subcodice = "Subcodice";
      public const String Parent = "Parent";
    }

    /// <summary>
    /// Table name and the column each stored property maps to.
    /// </summary>
    public static class DatabaseInformations
    {
      public const String TableName = "MG6E_SUBCODART";
      public const String Descr = "MG6E_DESCR";
      public const String DittaCg18 = "MG6E_DITTA_CG18";
      public const String IdmediaCg99 = "MG6E_IDMEDIA_CG99";
      public const String ProgRMg6f = "MG6E_PROGR_MG6F";
      public const String Subcodice = "MG6E_SUBCODICE";
    }
  }
}
