/*
 * Models one row of MG26_CLIFORNOTE as a change-tracked entity that can sit under a
 * CliForClassificazioniMG parent. Its identity is four decimals: CliforCg44, DittaCg18 and
 * TipocfCg44 come from the parent while one is attached, and Prog is set directly. The nested
 * CliForNotaMGKey reads and writes these values through its owning entity, and the entity's
 * setters push changes back into the key, so both views stay in step. CliForNotaMGSet links the
 * items it attaches to the collection's parent, which copies the inherited key parts. Equality and
 * hashing are built on the four key parts.
 */
#region Using

using System;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.ComponentModel;

using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.CommandModel;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

#endregion

namespace SolraDex.Alyante.MG_TabelleModulo
{
  /// <summary>
  /// Validation metadata is declared twice: here for DataAnnotations, and in the static constructor
  /// for TypeDescriptor-based consumers.
  /// </summary>
  [MetadataType(typeof(CliForNotaMG_Validations))]
  [DataContractAttribute(IsReference = true)]
  public class CliForNotaMG : BaseOriginalValueTrackingEntity, IEntityWithTypedKey<CliForNotaMG.CliForNotaMGKey>
  {
    #region Fields

    /// <summary>
    /// The three parent-derived backing fields are returned only while CliForParent is null; with a
    /// parent attached, the getters bypass them.
    /// </summary>
    private decimal _cliforCg44;
    private string _destiponote;
    private decimal _dittaCg18;
    private decimal? _idmediaCg99;
    private string _note;
    private decimal _prog;
    private decimal _tipocfCg44;

    #endregion

    #region Constructors

    /// <summary>
    /// Costruttore di default di CliForNotaMG
    /// </summary>
    public CliForNotaMG() : base()
    {
    }

    /// <summary>
    /// Runs once per AppDomain, before the first use of the type, so the provider is registered
    /// before any entity is inspected.
    /// </summary>
    static CliForNotaMG()
    {
      TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CliForNotaMG), typeof(CliForNotaMG_Validations)), typeof(CliForNotaMG));
    }

    #endregion

    #region Properties

    /// <remarks>
    /// Target database name:  MG26_CLIFOR_CG44
    /// </remarks>
    [DataMemberAttribute]
    [Mandatory]
    [WellFormedNumber(8, 0)]
    internal decimal CliforCg44
     {
       get
       {
         // The parent is queried by property name, and the result is unboxed to decimal. A null or
         // non-decimal result would throw here.
         if (this.CliForParent!=null)
           return (decimal)CliForParent.GetPropertyValue("CliforCg44");
         return _cliforCg44;
       }
       private set
       {
         // Events fire and the key updates only for a real change made while detached. Otherwise
         // the value is stored silently, which is how the CliForParent setter copies parent values
         // without raising events.
         if (!object.Equals(value, _cliforCg44) && CliForParent==null)
         {
           OnPropertyChanging("CliforCg44");
           _cliforCg44 = value;
           // The field is assigned before the key. The key setter writes back into this property,
           // finds the value already equal, and takes the silent branch, so the round trip stops
           // after one step.
           this.CurrentKey.CliforCg44 = value;
           OnPropertyChanged("CliforCg44");
         }
         else
         {
           _cliforCg44 = value;
         }
       }
    }

    /// <summary>
    /// Prog is the only key part never inherited from the parent. Its setter does not touch
    /// CurrentKey, but the key reads Prog back through its owner.
    /// </summary>
    [DataMemberAttribute]
    [Mandatory]
    [WellFormedNumber(3, 0)]
    public decimal Prog
     {
       get
       {
         return _prog;
       }
       set
       {
         if (!object.Equals(value, _prog))
         {
           OnPropertyChanging("Prog");
           _prog = value;
           OnPropertyChanged("Prog");
         }
       }
    }

    /// <remarks>
    /// Target database name:  MG26_TIPOCF_CG44
    /// </remarks>
    [DataMemberAttribute]
    [Mandatory]
    [WellFormedNumber(1, 0)]
    internal decimal TipocfCg44
     {
       get
       {
         if (this.CliForParent!=null)
           return (decimal)CliForParent.GetPropertyValue("TipocfCg44");
         return _tipocfCg44;
       }
       private set
       {
         if (!object.Equals(value, _tipocfCg44) && CliForParent==null)
         {
           OnPropertyChanging("TipocfCg44");
           _tipocfCg44 = value;
           this.CurrentKey.TipocfCg44 = value;
           OnPropertyChanged("TipocfCg44");
         }
         else
         {
           _tipocfCg44 = value;
         }
       }
    }

    /// <remarks>
    /// Target database name:  MG26_DITTA_CG18
    /// </remarks>
    [DataMemberAttribute]
    [Mandatory]
    [WellFormedNumber(5, 0)]
    internal decimal DittaCg18
     {
       get
       {
         if (this.CliForParent!=null)
           return (decimal)CliForParent.GetPropertyValue("DittaCg18");
         return _dittaCg18;
       }
       private set
       {
         if (!object.Equals(value, _dittaCg18) && CliForParent==null)
         {
           OnPropertyChanging("DittaCg18");
           _dittaCg18 = value;
           this.CurrentKey.DittaCg18 = value;
           OnPropertyChanged("DittaCg18");
         }
         else
         {
           _dittaCg18 = value;
         }
       }
    }

    /// <remarks>
    /// Target database name:  MG26_DESTIPONOTE
    /// </remarks>
    [DataMemberAttribute]
    [MaxTextLength(40)]
    [Mandatory]
    public string Destiponote
     {
       get
       {
         return _destiponote;
       }
       set
       {
         if (!object.Equals(value, _destiponote))
         {
           OnPropertyChanging("Destiponote");
           _destiponote = value;
           OnPropertyChanged("Destiponote");
         }
       }
    }

    /// <remarks>
    /// Target database name:  MG26_NOTE
    /// </remarks>
    [DataMemberAttribute]
    [MaxTextLength(255)]
    public string Note
     {
       get
       {
         return _note;
       }
       set
       {
         if (!object.Equals(value, _note))
         {
           OnPropertyChanging("Note");
           _note = value;
           OnPropertyChanged("Note");
         }
       }
    }

    /// <remarks>
    /// Target database name:  MG26_IDMEDIA_CG99
    /// </remarks>
    [DataMemberAttribute]
    [WellFormedNumber(12, 0)]
    public decimal? IdmediaCg99
     {
       get
       {
         return _idmediaCg99;
       }
       // object.Equals on two null nullables returns true, so clearing an already-empty value
       // raises no events.
       set
       {
         if (!object.Equals(value, _idmediaCg99))
         {
           OnPropertyChanging("IdmediaCg99");
           _idmediaCg99 = value;
           OnPropertyChanged("IdmediaCg99");
         }
       }
    }

    #endregion

    #region Associations and Aggregations

    [DataMemberAttribute]
    public CliForClassificazioniMG CliForParent
    {
      get
      {
        // Yields null when the parent is missing or is an entity of another type.
        return ParentEntity as CliForClassificazioniMG;
      }
      internal set
      {
        if (!object.Equals(value, ParentEntity))
        {
          OnPropertyChanging("CliForParent");
          ParentEntity = value;
          // Only attaching copies the parent's key parts. Setting null leaves the last copied
          // values in the fields, and the getters fall back to them.
          if (value != null)
          {
            this.CliforCg44 = (decimal)CliForParent.GetPropertyValue("CliforCg44");
            this.DittaCg18 = (decimal)CliForParent.GetPropertyValue("DittaCg18");
            this.TipocfCg44 = (decimal)CliForParent.GetPropertyValue("TipocfCg44");
          }
          OnPropertyChanged("CliForParent");
        }
      }
    }

    #endregion

    #region User code

    //codice non rigenerabile e non modificabile
    public new CliForNotaMGKey CurrentKey
    {
      // The cast works as long as the base key was produced by the CreateKey overrides below.
      get { return (CliForNotaMGKey)(base.CurrentKey); }
    }

    #endregion

    #region Equality provider
    /// <summary>
    /// Metodo standard dell'Equality Provider delle entità generate, chiave e valori
    /// </summary>
    /// <param name="obj">
    /// Entità da comparare (identificata da chiave e valori).
    /// </param>
    public override bool Equals(object obj)
    {
      if (!base.Equals(obj))
        return false;
      
      // The cast relies on base.Equals having already returned false for objects that are not
      // CliForNotaMG.
      CliForNotaMG other = (CliForNotaMG)obj;

      // Compare identity key of the entities
      if (!object.Equals(this.CliforCg44, other.CliforCg44)
        || !object.Equals(this.DittaCg18, other.DittaCg18)
        || !object.Equals(this.Prog, other.Prog)
        || !object.Equals(this.TipocfCg44, other.TipocfCg44))
        return false;
      
      if (!CustomEqualityEvaluationForAddedItems(other))
        return false;
      
      // Subclasses may implement this interface to add extra comparison rules, and Equals defers
      // to them last.
      ICanExtendEntityEquals<CliForNotaMG> customCode = this as ICanExtendEntityEquals<CliForNotaMG>;
      if (customCode == null)
        return true;
      return customCode.ExtendEquals(other);
    }

    public override int GetHashCode()
    {
      // XOR is order-insensitive, so swapped values collide. For example, CliforCg44=1 with
      // DittaCg18=2 hashes the same as CliforCg44=2 with DittaCg18=1, other parts equal.
      int result = this.CliforCg44.GetHashCode() ^ this.DittaCg18.GetHashCode() ^ this.Prog.GetHashCode() ^ this.TipocfCg44.GetHashCode();
      ICanExtendEntityEquals<CliForNotaMG> customCode = this as ICanExtendEntityEquals<CliForNotaMG>;
      if (customCode == null)
        return result;
      return result ^ customCode.ExtendGetHashCode();
    }

    public static bool operator ==(CliForNotaMG obj, CliForNotaMG other)
    {
      // The casts to object stop this operator from calling itself. Two nulls compare equal, and a
      // null left side with a non-null right side compares unequal.
      return (object)obj == null ? (object)other == null : obj.Equals(other);
    }

    public static bool operator !=(CliForNotaMG obj, CliForNotaMG other)
    {
      return !(obj == other);
    }
    #endregion

    #region Key handling

    /// <summary>
    /// Implementazione del metodo CreateKey specializzato
    /// </summary>
    public override IEntityKey CreateKey()
    {
      return new CliForNotaMGKey();
    }

    /// <summary>
    /// Overload di CreateKey che accetta entità da utilizzare per alimentare la chiave.
    /// </summary>
    /// <param name="currentEntity">
    /// Entità
    ///</param>
    public override IEntityKey CreateKey(IEntity currentEntity)
    {
      // Binds the new key to the given entity, so its properties read through that entity instead
      // of the local fields.
      return new CliForNotaMGKey((CliForNotaMG)currentEntity);
    }
    #endregion

    #region Key type
      #region Entity key
    /// <remarks>
    /// Identity key is bounded to entity identity key properties.
    /// </remarks>
    [DataContractAttribute(IsReference=true)]
    public class CliForNotaMGKey : BaseKey
    {
      #region Fields

      /// <summary>
      /// Used only while the key has no EntityOwner, for example when built with the parameterless
      /// constructor to describe a lookup.
      /// </summary>
      private decimal _cliforCg44;
      private decimal _dittaCg18;
      private decimal _prog;
      private decimal _tipocfCg44;

      #endregion

      #region Constructors

      /// <summary>
      /// Costruttore di default di CliForNotaMGKey
      /// </summary>
      public CliForNotaMGKey()
    : base()
    {
      }

      public CliForNotaMGKey(CliForNotaMG currentEntity)
        : base(currentEntity)
      {
      }
      #endregion

      #region Properties
      [DataMemberAttribute]
      public decimal CliforCg44
      {
        get
    		{
          // With an owner, the entity is the single source of truth, and any stale value in the
          // local field is ignored.
          if (this.EntityOwner != null)
          {
            return ((CliForNotaMG)this.EntityOwner).CliforCg44;
          }
          return _cliforCg44;
        }
        set
        {
          // The local copy is kept even when an owner exists, so it still holds the value if the
          // key is later read without one.
          _cliforCg44 = value;
          if (this.EntityOwner != null)
          {
            ((CliForNotaMG)this.EntityOwner).CliforCg44 = value;
          }
        }
      }
      
      [DataMemberAttribute]
      public decimal DittaCg18
      {
        get
    		{
          if (this.EntityOwner != null)
          {
            return ((CliForNotaMG)this.EntityOwner).DittaCg18;
          }
          return _dittaCg18;
        }
        set
        {
          _dittaCg18 = value;
          if (this.EntityOwner != null)
          {
            ((CliForNotaMG)this.EntityOwner).DittaCg18 = value;
          }
        }
      }
      
      [DataMemberAttribute]
      public decimal Prog
      {
        get
    		{
          if (this.EntityOwner != null)
          {
            return ((CliForNotaMG)this.EntityOwner).Prog;
          }
          return _prog;
        }
        set
        {
          // Unlike the other three parts, this goes through Prog's public setter, which raises
          // change events on the entity.
          _prog = value;
          if (this.EntityOwner != null)
          {
            ((CliForNotaMG)this.EntityOwner).Prog = value;
          }
        }
      }
      
      [DataMemberAttribute]
      public decimal TipocfCg44
      {
        get
    		{
          if (this.EntityOwner != null)
          {
            return ((CliForNotaMG)this.EntityOwner).TipocfCg44;
          }
          return _tipocfCg44;
        }
        set
        {
          _tipocfCg44 = value;
          if (this.EntityOwner != null)
          {
            ((CliForNotaMG)this.EntityOwner).TipocfCg44 = value;
          }
        }
      }
      #endregion
    }
    #endregion
      #endregion

    #region Informations

    /// <summary>
    /// Physical names of the table and its columns, as opposed to the property names in
    /// Informations.
    /// </summary>
    public static class DatabaseInformations
    {
      public const string TableName = "MG26_CLIFORNOTE";
      public const string CliforCg44 = "MG26_CLIFOR_CG44";
      public const string Destiponote = "MG26_DESTIPONOTE";
      public const string DittaCg18 = "MG26_DITTA_CG18";
      public const string IdmediaCg99 = "MG26_IDMEDIA_CG99";
      public const string Note = "MG26_NOTE";
      public const string Prog = "MG26_PROG";
      public const string TipocfCg44 = "MG26_TIPOCF_CG44";
    }

    /// <summary>
    /// Property names as strings. They match the names passed to GetPropertyValue and to the change
    /// notifications.
    /// </summary>
    public static class Informations
    {
      public const string EntityName = "CliForNotaMG";
      public const string EntitySetName = "CliForNotaMGSet";
      public const string CliforCg44 = "CliforCg44";
      public const string Destiponote = "Destiponote";
      public const string DittaCg18 = "DittaCg18";
      public const string IdmediaCg99 = "IdmediaCg99";
      public const string Note = "Note";
      public const string Prog = "Prog";
      public const string TipocfCg44 = "TipocfCg44";
      public const string CliForParent = "CliForParent";
    }

    #endregion
  }

  [DataContractAttribute]
  public class CliForNotaMGSet : EntityCollection<CliForNotaMG>
  {
    #region Constructors

    public CliForNotaMGSet()
      : base()
    {
    }

    public CliForNotaMGSet(List<CliForNotaMG> list)
      : base(list)
    {
    }

    public CliForNotaMGSet(CliForClassificazioniMG entity)
      : base(entity)
    {
    }

    public CliForNotaMGSet(BaseEntity entity)
      : base(entity)
    {
    }
    #endregion

    /// <summary>
    /// Items attached to a collection whose parent is not a CliForClassificazioniMG, or that has no
    /// parent, are left unlinked. Their key parts then come from their own fields.
    /// </summary>
    protected sealed override void AttachEntity(CliForNotaMG item)
    {
      CliForClassificazioniMG parent;
      if ((parent = ((IEntityCollection)this).ParentEntity as CliForClassificazioniMG) != null)
      {
        item.CliForParent = parent;
      }
    }
  }
}
