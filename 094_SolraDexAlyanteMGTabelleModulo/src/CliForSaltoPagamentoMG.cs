/*
 * Represents one row of table MG21_CLIFORSALPAG as an entity that sends change notifications, can
 * sit under a CliForClassificazioniMG parent, and has a typed key class. Public setters raise
 * OnPropertyChanging and OnPropertyChanged only when the value really changes. The internal fields
 * CliforCg44, DittaCg18 and TipocfCg44 are read from the parent whenever one is attached;
 * otherwise they are held locally and pushed into CurrentKey. The nested key reads every value
 * through its owning entity when it has one and uses its own fields when detached. Equality,
 * hashing and the key all use the same six fields: Ammgg, CliforCg44, Dammgg, DittaCg18,
 * TipocfCg44 and Tipoeff.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Linq.Expressions;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.DomainModel.Extensions;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel.Extensions.Serialization;

namespace SolraDex.Alyante.MG_TabelleModulo
{
  /// <summary>
  /// Entity CliForSaltoPagamentoMG
  /// </summary>
  [MetadataType(typeof(CliForSaltoPagamentoMG_Validations))]
  [DataContract(IsReference = true)]
  public class CliForSaltoPagamentoMG : BaseEntity, IEntityWithTypedKey<CliForSaltoPagamentoMG.CliForSaltoPagamentoMGKey>
  {
    /// <summary>
    /// Runs once before the type is first used and registers CliForSaltoPagamentoMG_Validations as
    /// the metadata source, so TypeDescriptor-based consumers see the validation attributes
    /// declared there as if they were on this class.
    /// </summary>
    static CliForSaltoPagamentoMG()
    {
      TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CliForSaltoPagamentoMG), typeof(CliForSaltoPagamentoMG_Validations)), typeof(CliForSaltoPagamentoMG));
    }
    /// <summary>
    /// CliForSaltoPagamentoMG Constructor
    /// </summary>
    public CliForSaltoPagamentoMG()
    {
    }
    /// <summary>
    /// Entity Informations
    /// </summary>
    public static class Informations
    {
      /// <summary>
      /// Property names passed to OnPropertyChanging and OnPropertyChanged. Parent names the
      /// navigation property rather than a column, which is why DatabaseInformations has no entry
      /// for it.
      /// </summary>
      public const string EntityName = "CliForSaltoPagamentoMG";
      public const string EntitySetName = "CliForSaltoPagamentoMGSet";
      public const string Ammgg = "Ammgg";
      public const string CliforCg44 = "CliforCg44";
      public const string Dammgg = "Dammgg";
      public const string DittaCg18 = "DittaCg18";
      public const string Ggmmfixslit = "Ggmmfixslit";
      public const string Ggslsucc = "Ggslsucc";
      public const string IdmediaCg99 = "IdmediaCg99";
      public const string IndTiposlit = "IndTiposlit";
      public const string TipocfCg44 = "TipocfCg44";
      public const string Tipoeff = "Tipoeff";
      public const string Parent = "Parent";
    }
    /// <summary>
    /// Database Informations
    /// </summary>
    public static class DatabaseInformations
    {
      /// <summary>
      /// Table and column names for the same fields, one per Informations constant except Parent.
      /// </summary>
      public const string TableName = "MG21_CLIFORSALPAG";
      public const string Ammgg = "MG21_AMMGG";
      public const string CliforCg44 = "MG21_CLIFOR_CG44";
      public const string Dammgg = "MG21_DAMMGG";
      public const string DittaCg18 = "MG21_DITTA_CG18";
      public const string Ggmmfixslit = "MG21_GGMMFIXSLIT";
      public const string Ggslsucc = "MG21_GGSLSUCC";
      public const string IdmediaCg99 = "MG21_IDMEDIA_CG99";
      public const string IndTiposlit = "MG21_INDTIPOSLIT";
      public const string TipocfCg44 = "MG21_TIPOCF_CG44";
      public const string Tipoeff = "MG21_TIPOEFF";
    }

    /// <summary>
    /// Backing fields. For the three parent-derived fields they hold the last value set or copied
    /// from the parent, and the getters read them only while no parent is attached.
    /// </summary>
    private decimal _ammgg;
    private decimal _cliforCg44;
    private decimal _dammgg;
    private decimal _dittaCg18;
    /// <summary>
    /// The three nullable fields are not mandatory and take no part in Equals, GetHashCode or the
    /// key.
    /// </summary>
    private System.Nullable<decimal> _ggmmfixslit;
    private System.Nullable<decimal> _ggslsucc;
    private System.Nullable<decimal> _idmediaCg99;
    private decimal _indTiposlit;
    private decimal _tipocfCg44;
    private decimal _tipoeff;

    #region Protperties

    /// <summary>
    /// CliForSaltoPagamentoMG - Ammgg
    /// </summary>
    [WellFormedNumber(4, 0)]
    [Mandatory]
    [DataMember]
    public decimal Ammgg
    {
      get { return _ammgg; }
      set
      {
        // object.Equals on boxed decimals compares numeric value, so setting 2.0m over 2.00m
        // raises no notification and keeps the stored value unchanged.
        if (!object.Equals(value, _ammgg))
        {
          OnPropertyChanging(Informations.Ammgg);
          _ammgg = value;
          OnPropertyChanged(Informations.Ammgg);
        }
      }
    }

    /// <summary>
    /// CliForSaltoPagamentoMG - CliforCg44
    /// </summary>
    [WellFormedNumber(8, 0)]
    [Mandatory]
    [DataMember]
    internal decimal CliforCg44
    {
      get
      {
        // With a parent attached, the value is read live from the parent and the local field is
        // ignored. The unboxing cast throws if the parent returns anything other than a boxed
        // decimal.
        if (Parent != null)
					return (decimal)Parent.GetPropertyValue(CliForClassificazioniMG.Informations.CliforCg44);
        return _cliforCg44;
      }
      private set
      {
        // Only a detached entity raises notifications and updates CurrentKey. With a parent
        // attached, or when the value is unchanged, the field is overwritten silently; the Parent
        // setter relies on this to cache the parent's values without firing events.
        if (!object.Equals(value, _cliforCg44) && Parent == null)
        {
          OnPropertyChanging(Informations.CliforCg44);
          _cliforCg44 = value;
          // The field is assigned before the key is updated. If the key writes the value back to
          // this entity, the repeated call finds it unchanged, takes the silent branch, and the
          // round trip ends.
          CurrentKey.CliforCg44 = value;
          OnPropertyChanged(Informations.CliforCg44);
        }
        else
          _cliforCg44 = value;
      }
    }

    /// <summary>
    /// CliForSaltoPagamentoMG - Dammgg
    /// </summary>
    [WellFormedNumber(4, 0)]
    [Mandatory]
    [DataMember]
    public decimal Dammgg
    {
      get { return _dammgg; }
      set
      {
        if (!object.Equals(value, _dammgg))
        {
          OnPropertyChanging(Informations.Dammgg);
          _dammgg = value;
          OnPropertyChanged(Informations.Dammgg);
        }
      }
    }

    /// <summary>
    /// CliForSaltoPagamentoMG - DittaCg18
    /// </summary>
    [WellFormedNumber(5, 0)]
    [Mandatory]
    [DataMember]
    internal decimal DittaCg18
    {
      get
      {
        // Same parent-first read as CliforCg44.
        if (Parent != null)
					return (decimal)Parent.GetPropertyValue(CliForClassificazioniMG.Informations.DittaCg18);
        return _dittaCg18;
      }
      private set
      {
        // Same detached-only notification and key update as CliforCg44.
        if (!object.Equals(value, _dittaCg18) && Parent == null)
        {
          OnPropertyChanging(Informations.DittaCg18);
          _dittaCg18 = value;
          CurrentKey.DittaCg18 = value;
          OnPropertyChanged(Informations.DittaCg18);
        }
        else
          _dittaCg18 = value;
      }
    }

    /// <summary>
    /// CliForSaltoPagamentoMG - Ggmmfixslit
    /// </summary>
    [WellFormedNumber(4, 0)]
    [DataMember]
    public System.Nullable<decimal> Ggmmfixslit
    {
      get { return _ggmmfixslit; }
      set
      {
        // Boxing a null Nullable gives null, so null over null counts as no change, while 5 over
        // null raises both events.
        if (!object.Equals(value, _ggmmfixslit))
        {
          OnPropertyChanging(Informations.Ggmmfixslit);
          _ggmmfixslit = value;
          OnPropertyChanged(Informations.Ggmmfixslit);
        }
      }
    }

    /// <summary>
    /// CliForSaltoPagamentoMG - Ggslsucc
    /// </summary>
    [WellFormedNumber(4, 0)]
    [DataMember]
    public System.Nullable<decimal> Ggslsucc
    {
      get { return _ggslsucc; }
      set
      {
        if (!object.Equals(value, _ggslsucc))
        {
          OnPropertyChanging(Informations.Ggslsucc);
          _ggslsucc = value;
          OnPropertyChanged(Informations.Ggslsucc);
        }
      }
    }

    /// <summary>
    /// CliForSaltoPagamentoMG - IdmediaCg99
    /// </summary>
    [WellFormedNumber(12, 0)]
    [DataMember]
    public System.Nullable<decimal> IdmediaCg99
    {
      get { return _idmediaCg99; }
      set
      {
        if (!object.Equals(value, _idmediaCg99))
        {
          OnPropertyChanging(Informations.IdmediaCg99);
          _idmediaCg99 = value;
          OnPropertyChanged(Informations.IdmediaCg99);
        }
      }
    }

    /// <summary>
    /// CliForSaltoPagamentoMG - IndTiposlit
    /// </summary>
    [WellFormedNumber(2, 0)]
    [Mandatory]
    [DataMember]
    public decimal IndTiposlit
    {
      get { return _indTiposlit; }
      set
      {
        if (!object.Equals(value, _indTiposlit))
        {
          OnPropertyChanging(Informations.IndTiposlit);
          _indTiposlit = value;
          OnPropertyChanged(Informations.IndTiposlit);
        }
      }
    }

    /// <summary>
    /// CliForSaltoPagamentoMG - TipocfCg44
    /// </summary>
    [WellFormedNumber(1, 0)]
    [Mandatory]
    [DataMember]
    internal decimal TipocfCg44
    {
      get
      {
        // Same parent-first read as CliforCg44.
        if (Parent != null)
					return (decimal)Parent.GetPropertyValue(CliForClassificazioniMG.Informations.TipocfCg44);
        return _tipocfCg44;
      }
      private set
      {
        // Same detached-only notification and key update as CliforCg44.
        if (!object.Equals(value, _tipocfCg44) && Parent == null)
        {
          OnPropertyChanging(Informations.TipocfCg44);
          _tipocfCg44 = value;
          CurrentKey.TipocfCg44 = value;
          OnPropertyChanged(Informations.TipocfCg44);
        }
        else
          _tipocfCg44 = value;
      }
    }

    /// <summary>
    /// CliForSaltoPagamentoMG - Tipoeff
    /// </summary>
    [WellFormedNumber(2, 0)]
    [Mandatory]
    [DataMember]
    public decimal Tipoeff
    {
      get { return _tipoeff; }
      set
      {
        if (!object.Equals(value, _tipoeff))
        {
          OnPropertyChanging(Informations.Tipoeff);
          _tipoeff = value;
          OnPropertyChanged(Informations.Tipoeff);
        }
      }
    }

    /// <summary>
    /// Typed CurrentKey
    /// </summary>
    public new CliForSaltoPagamentoMGKey CurrentKey { get { return (CliForSaltoPagamentoMGKey)((IEntityWithKey)this).CurrentKey; } }

    /// <summary>
    /// Parent Entity SolraDex.Alyante.MG_TabelleModulo.CliForClassificazioniMG
    /// </summary>
		[DataMember]
		public CliForClassificazioniMG Parent 
		{
			// Yields null both when there is no parent entity and when the stored parent is of
			// another type.
			get { return ((IEntity)this).ParentEntity as CliForClassificazioniMG; }
			internal set
			{
				// A parent equal by its own Equals counts as no change, so reassigning it neither
				// raises events nor recopies the key fields.
				if (!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					OnPropertyChanging(Informations.Parent);
					((IEntity)this).ParentEntity = value;
					// Setting null skips the copy, so the local fields keep whatever they last
					// held, for example the values copied from the previous parent.
					if (value != null)
					{
						// Parent is already set here, so the private setters take their silent
						// branch: these copies raise no events and leave CurrentKey untouched.
						// They do keep the values available after the parent is later removed.
						CliforCg44 = (decimal)Parent.GetPropertyValue(CliForClassificazioniMG.Informations.CliforCg44);
						DittaCg18 = (decimal)Parent.GetPropertyValue(CliForClassificazioniMG.Informations.DittaCg18);
						TipocfCg44 = (decimal)Parent.GetPropertyValue(CliForClassificazioniMG.Informations.TipocfCg44);
					}
					OnPropertyChanged(Informations.Parent);
				}
			}
		}
    #endregion

    #region Equals


    /// <summary>
    /// Custom Equals
    /// </summary>
    /// <param name="obj"></param>
    /// <returns></returns>
    public override bool Equals(object obj)
    {
      // Reaching the cast relies on base.Equals having returned true for obj. Only the six key
      // fields are compared, so the nullable fields and IndTiposlit may differ between equal
      // entities.
      if (!base.Equals(obj))
        return false;

      CliForSaltoPagamentoMG other = (CliForSaltoPagamentoMG)obj;
      if (!object.Equals(Ammgg, other.Ammgg)) return false;
      if (!object.Equals(CliforCg44, other.CliforCg44)) return false;
      if (!object.Equals(Dammgg, other.Dammgg)) return false;
      if (!object.Equals(DittaCg18, other.DittaCg18)) return false;
      if (!object.Equals(TipocfCg44, other.TipocfCg44)) return false;
      if (!object.Equals(Tipoeff, other.Tipoeff)) return false;
      // The base check for added items must also pass, and so must ExtendEquals when this instance
      // implements ICanExtendEntityEquals.
      if (!CustomEqualityEvaluationForAddedItems(other))
        return false;
      ICanExtendEntityEquals<CliForSaltoPagamentoMG> extendedClass = this as ICanExtendEntityEquals<CliForSaltoPagamentoMG>;
      if (extendedClass == null)
        return true;
      return extendedClass.ExtendEquals(other);
    }

    /// <summary>
    /// Custom GetHashCode
    /// </summary>
    /// <returns></returns>
    public override int GetHashCode()
    {
      // XORs the hashes of the same six fields that Equals compares, so equal entities hash
      // equally. Decimal hashing agrees with decimal equality, e.g. 3.0m and 3.00m give the same
      // hash.
      int baseHash = Ammgg.GetHashCode() ^ CliforCg44.GetHashCode() ^ Dammgg.GetHashCode() ^ DittaCg18.GetHashCode() ^ TipocfCg44.GetHashCode() ^ Tipoeff.GetHashCode();
      // ExtendGetHashCode is folded in under the same condition that brings ExtendEquals into
      // Equals, which keeps hashing consistent with equality.
      ICanExtendEntityEquals<CliForSaltoPagamentoMG> extendedClass = this as ICanExtendEntityEquals<CliForSaltoPagamentoMG>;
      if (extendedClass == null)
        return baseHash;
      return baseHash ^ extendedClass.ExtendGetHashCode();
    }

    /// <summary>
    /// operator ==
    /// </summary>
    /// <param name="obj"></param>
    /// <param name="other"></param>
    /// <returns></returns>
    public static bool operator ==(CliForSaltoPagamentoMG obj, CliForSaltoPagamentoMG other)
    {
      // The object casts force a reference check against null instead of re-entering this
      // operator. Two nulls are equal, a null and a non-null are not, and otherwise Equals
      // decides.
      return (object)obj == null ? (object)other == null : obj.Equals(other);
    }

    /// <summary>
    /// operator !=
    /// </summary>
    /// <param name="obj"></param>
    /// <param name="other"></param>
    /// <returns></returns>
    public static bool operator !=(CliForSaltoPagamentoMG obj, CliForSaltoPagamentoMG other)
    {
      // Defined through == so the two operators always agree.
      return !(obj == other);
    }
    #endregion

    #region CreateKey

    /// <summary>
    /// CreateKey
    /// </summary>
    /// <returns></returns>
    public override IEntityKey CreateKey()
    {
      // Produces a detached key whose properties read and write only its own fields.
      return new CliForSaltoPagamentoMGKey();
    }

    /// <summary>
    /// Typed CreateKey
    /// </summary>
    /// <param name="currentEntity"></param>
    /// <returns></returns>
    public override IEntityKey CreateKey(IEntity currentEntity)
    {
      // Hands the entity to BaseKey's constructor, and the key's properties then follow
      // EntityOwner when it is set. The cast throws InvalidCastException for any other entity
      // type.
      return new CliForSaltoPagamentoMGKey((CliForSaltoPagamentoMG)currentEntity);
    }

    /// <summary>
    /// Typed Key
    /// </summary>
    [DataContract(IsReference = true)]
    public new class CliForSaltoPagamentoMGKey : BaseKey
    {
      /// <summary>
      /// Used only while the key has no EntityOwner; once it is owned, the getters read the entity
      /// instead.
      /// </summary>
      private decimal _ammgg;
      private decimal _cliforCg44;
      private decimal _dammgg;
      private decimal _dittaCg18;
      private decimal _tipocfCg44;
      private decimal _tipoeff;

      /// <summary>
      /// Emtpy Constructor
      /// </summary>
      public CliForSaltoPagamentoMGKey()
      {
      }

      /// <summary>
      /// Key for CliForSaltoPagamentoMG
      /// </summary>
      /// <param name="currentEntity"></param>
      public CliForSaltoPagamentoMGKey(CliForSaltoPagamentoMG currentEntity) : base(currentEntity)
      {
      }

      /// <summary>
      /// CliForSaltoPagamentoMG - Ammgg for Key Property
      /// </summary>
      [DataMember]
      public decimal Ammgg
      {
        get
        {
          // An owned key cannot hold a stale value because it reads the entity's current property,
          // which for the parent-derived fields may itself come from the parent.
          if (this.EntityOwner != null)
            return ((CliForSaltoPagamentoMG)EntityOwner).Ammgg;
          return _ammgg;
        }
        set
        {
          // The local copy is written first so the value survives without an owner. With an owner,
          // the entity setter also runs and raises its notifications if the value changed.
          _ammgg = value;
          if (this.EntityOwner != null)
            ((CliForSaltoPagamentoMG)EntityOwner).Ammgg = value;
        }
      }
      /// <summary>
      /// CliForSaltoPagamentoMG - CliforCg44 for Key Property
      /// </summary>
      [DataMember]
      public decimal CliforCg44
      {
        get
        {
          if (this.EntityOwner != null)
            return ((CliForSaltoPagamentoMG)EntityOwner).CliforCg44;
          return _cliforCg44;
        }
        set
        {
          // The entity's CliforCg44 setter is private but reachable from this nested class. With a
          // parent attached it only overwrites the entity's local field, and the getter keeps
          // returning the parent's value.
          _cliforCg44 = value;
          if (this.EntityOwner != null)
            ((CliForSaltoPagamentoMG)EntityOwner).CliforCg44 = value;
        }
      }
      /// <summary>
      /// CliForSaltoPagamentoMG - Dammgg for Key Property
      /// </summary>
      [DataMember]
      public decimal Dammgg
      {
        get
        {
          if (this.EntityOwner != null)
            return ((CliForSaltoPagamentoMG)EntityOwner).Dammgg;
          return _dammgg;
        }
        set
        {
          _dammgg = value;
          if (this.EntityOwner != null)
            ((CliForSaltoPagamentoMG)EntityOwner).Dammgg = value;
        }
      }
      /// <summary>
      /// CliForSaltoPagamentoMG - DittaCg18 for Key Property
      /// </summary>
      [DataMember]
      public decimal DittaCg18
      {
        get
        {
          if (this.EntityOwner != null)
            return ((CliForSaltoPagamentoMG)EntityOwner).DittaCg18;
          return _dittaCg18;
        }
        set
        {
          // Same write-through as CliforCg44, with the same silent result while the entity has a
          // parent.
          _dittaCg18 = value;
          if (this.EntityOwner != null)
            ((CliForSaltoPagamentoMG)EntityOwner).DittaCg18 = value;
        }
      }
      /// <summary>
      /// CliForSaltoPagamentoMG - TipocfCg44 for Key Property
      /// </summary>
      [DataMember]
      public decimal TipocfCg44
      {
        get
        {
          if (this.EntityOwner != null)
            return ((CliForSaltoPagamentoMG)EntityOwner).TipocfCg44;
          return _tipocfCg44;
        }
        set
        {
          // Same write-through as CliforCg44, with the same silent result while the entity has a
          // parent.
          _tipocfCg44 = value;
          if (this.EntityOwner != null)
            ((CliForSaltoPagamentoMG)EntityOwner).TipocfCg44 = value;
        }
      }
      /// <summary>
      /// CliForSaltoPagamentoMG - Tipoeff for Key Property
      /// </summary>
      [DataMember]
      public decimal Tipoeff
      {
        get
        {
          if (this.EntityOwner != null)
            return ((CliForSaltoPagamentoMG)EntityOwner).Tipoeff;
          return _tipoeff;
        }
        set
        {
          // Tipoeff is public on the entity, so when the key is owned, writing through it has the
          // same effect as setting the entity property directly.
          _tipoeff = value;
          if (this.EntityOwner != null)
            ((CliForSaltoPagamentoMG)EntityOwner).Tipoeff = value;
        }
      }
    }
    #endregion
  }
}
