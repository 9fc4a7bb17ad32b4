/*
 * Defines three persisted entities whose properties raise change notifications and whose key
 * objects mirror the key fields of the entity that owns them. GruppoPdcCG owns a collection of
 * PropostaContiPdcCG children. While a child is attached, it reads its GruppoCg10 value live from
 * the parent's Gruppo through GetPropertyValue, and it keeps the last copied value once detached.
 * DescrizioneLinguaCG stands alone and is keyed by the pair Idprov and Provid. In every class,
 * equality and hashing use only the key fields, plus optional hooks, and each static constructor
 * registers the matching _Validations metadata type so validation attributes declared there are
 * seen through TypeDescriptor.
 */
namespace SolraDex.Alyante.CG_TabelleModulo {
  using System;
  using System.Collections;
  using System.Collections.Generic;
  using System.ComponentModel;
  using System.ComponentModel.DataAnnotations;
  using System.Runtime.Serialization;
  using SolraDex.AlyCE;
  using SolraDex.AlyCE.DomainModel;
  using SolraDex.AlyCE.DomainModel.Validations;
  using SolraDex.AlyCE.Services;
  using SolraDex.AlyCE.Shared;
  using SolraDex.AlyCE.Shared.Contracts.DomainModel;
  
  
  /// <summary>
  /// Entity keyed by Gruppo alone. It is mapped to the table named in DatabaseInformations and owns
  /// the ProposteConti child collection.
  /// </summary>
  [DataContract(IsReference=true)]
  [MetadataType(typeof(GruppoPdcCG_Validations))]
  public class GruppoPdcCG : BaseEntity, IGruppoPDCContract, IEntityWithTypedKey<GruppoPdcCG.GruppoPdcCGKey>, IGetSetDescrPropertyValue {
    
    private string _descr;
    
    private decimal _gruppo;
    
    private string _maskedit;
    
    private System.Nullable<decimal> _numlivcons;
    
    private decimal _numlivelli;
    
    /// <summary>
    /// Backing field for the child set. The constructor fills it, and the getter recreates it when
    /// it is null.
    /// </summary>
    private PropostaContiPdcCGSet _proposteConti;

    /// <summary>
    /// Links GruppoPdcCG_Validations to this type for TypeDescriptor-based lookups. This runs once
    /// per type, before the first instance or static member is used.
    /// </summary>
    static GruppoPdcCG() {
      TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(GruppoPdcCG), typeof(GruppoPdcCG_Validations)), typeof(GruppoPdcCG));
    }

    public GruppoPdcCG() : 
        base() {
      // Goes through the internal setter so the new set is registered with AddChildrenCollection;
      // the field is still null here, so nothing is removed first.
      this.ProposteConti = new PropostaContiPdcCGSet(this);
    }
    
    [DataMember()]
    [MaxTextLength(40)]
    public string Descr {
      get {
        return this._descr;
      }
      set {
        // Like every setter in this file, it raises no events when the value is unchanged
        // (object.Equals), so assigning the same value twice notifies only once.
        if ((object.Equals(value, this._descr) != true)) {
          this.OnPropertyChanging("Descr");
          this._descr = value;
          this.OnPropertyChanged("Descr");
        }
      }
    }
    
    /// <summary>
    /// Key field. Equals, GetHashCode and GruppoPdcCGKey all depend on it, so changing it changes
    /// the identity of the entity and of any attached children's GruppoCg10.
    /// </summary>
    [DataMember()]
    [WellFormedNumber(2, 0)]
    [Mandatory()]
    public decimal Gruppo {
      get {
        return this._gruppo;
      }
      set {
        if ((object.Equals(value, this._gruppo) != true)) {
          this.OnPropertyChanging("Gruppo");
          this._gruppo = value;
          this.OnPropertyChanged("Gruppo");
        }
      }
    }
    
    [DataMember()]
    [MaxTextLength(20)]
    public string Maskedit {
      get {
        return this._maskedit;
      }
      set {
        if ((object.Equals(value, this._maskedit) != true)) {
          this.OnPropertyChanging("Maskedit");
          this._maskedit = value;
          this.OnPropertyChanged("Maskedit");
        }
      }
    }
    
    /// <summary>
    /// Nullable, unlike Numlivelli, and not marked Mandatory, so null is an accepted value.
    /// </summary>
    [DataMember()]
    [WellFormedNumber(1, 0)]
    public System.Nullable<decimal> Numlivcons {
      get {
        return this._numlivcons;
      }
      set {
        if ((object.Equals(value, this._numlivcons) != true)) {
          this.OnPropertyChanging("Numlivcons");
          this._numlivcons = value;
          this.OnPropertyChanged("Numlivcons");
        }
      }
    }
    
    [DataMember()]
    [Mandatory()]
    [WellFormedNumber(1, 0)]
    public decimal Numlivelli {
      get {
        return this._numlivelli;
      }
      set {
        if ((object.Equals(value, this._numlivelli) != true)) {
          this.OnPropertyChanging("Numlivelli");
          this._numlivelli = value;
          this.OnPropertyChanged("Numlivelli");
        }
      }
    }
    
    public GruppoPdcCG.GruppoPdcCGKey CurrentKey {
      get {
        // The cast succeeds only when the base key is a GruppoPdcCGKey, such as the one produced
        // by CreateKey below.
        return ((GruppoPdcCG.GruppoPdcCGKey)(((IEntityWithKey)(this)).CurrentKey));
      }
    }
    
    /// <summary>
    /// Marked as an internal multiple relation. Each element is a PropostaContiPdcCG whose Parent
    /// resolves to this group.
    /// </summary>
    [DataMember()]
    [InternalMultipleRelation()]
    public PropostaContiPdcCGSet ProposteConti {
      get {
        // DataContractSerializer does not run constructors, so after deserialization the field can
        // be null; it is rebuilt lazily and registered as a child collection on first read.
        if ((this._proposteConti == null)) {
          this._proposteConti = new PropostaContiPdcCGSet(this);
          this.AddChildrenCollection(this._proposteConti);
        }
        return this._proposteConti;
      }
      // Replacing the set unregisters the old collection before registering the new one, so at
      // most one set per entity stays registered through this property.
      internal set {
        if ((object.Equals(value, this._proposteConti) != true)) {
          this.OnPropertyChanging("ProposteConti");
          if ((this._proposteConti != null)) {
            this.RemoveChildrenCollection(this._proposteConti);
          }
          this._proposteConti = value;
          this.AddChildrenCollection(this._proposteConti);
          this.OnPropertyChanged("ProposteConti");
        }
      }
    }
    
    /// <summary>
    /// Exposes the concrete set through the contract as a sequence of IPropostaContiPDCContract
    /// without copying it.
    /// </summary>
    IEnumerable<IPropostaContiPDCContract> IGruppoPDCContract.ProposteConti {
      get {
        return this.ProposteConti;
      }
    }
    
    decimal IGruppoPDCContract.Gruppo {
      get {
        return this.Gruppo;
      }
    }
    
    public override bool Equals(object obj) {
      // The cast below relies on base.Equals having accepted obj first; if it returns false, no
      // cast is attempted.
      if ((base.Equals(obj) != true)) {
        return false;
      }
      GruppoPdcCG other = ((GruppoPdcCG)(obj));
      // Two groups with the same Gruppo compare equal even if Descr, Maskedit or the level counts
      // differ.
      if ((object.Equals(this.Gruppo, other.Gruppo) != true)) {
        return false;
      }
      // Extra check supplied by BaseEntity. It must also pass before the optional extension hook
      // is consulted.
      if ((this.CustomEqualityEvaluationForAddedItems(other) != true)) {
        return false;
      }
      // A subclass or partial part that implements ICanExtendEntityEquals can add its own
      // criteria; without it, the Gruppo match alone decides.
      ICanExtendEntityEquals<GruppoPdcCG> extendedEntity = (this as ICanExtendEntityEquals<GruppoPdcCG>);
      if ((extendedEntity == null)) {
        return true;
      }
      return extendedEntity.ExtendEquals(other);
    }
    
    public override int GetHashCode() {
      // Hashes only Gruppo so that objects equal under Equals get the same hash; the extension
      // hash is XORed in only when the hook exists.
      int result = this.Gruppo.GetHashCode();
      ICanExtendEntityEquals<GruppoPdcCG> extendedEntity = (this as ICanExtendEntityEquals<GruppoPdcCG>);
      if ((extendedEntity == null)) {
        return result;
      }
      return (result ^ extendedEntity.ExtendGetHashCode());
    }
    
    /// <summary>
    /// When the left operand is null, the result is true only if the right operand is also null;
    /// otherwise it delegates to Equals.
    /// </summary>
    public static bool operator ==(GruppoPdcCG obj, GruppoPdcCG other) {
      if (((object)(obj) != null)) {
        return obj.Equals(other);
      }
      return (object)(other) == null;
    }
    
    public static bool operator !=(GruppoPdcCG obj, GruppoPdcCG other) {
      return (obj == other) != true;
    }
    
    /// <summary>
    /// The parameterless key is detached, so its Gruppo reads and writes only the local field.
    /// </summary>
    public override IEntityKey CreateKey() {
      return new GruppoPdcCGKey();
    }
    
    /// <summary>
    /// A key built with an owner reads Gruppo from that entity and writes changes back to it.
    /// </summary>
    public override IEntityKey CreateKey(IEntity currentEntity) {
      return new GruppoPdcCGKey(((GruppoPdcCG)(currentEntity)));
    }
    
    [DataContract(IsReference=true)]
    public class GruppoPdcCGKey : BaseKey {
      
      private decimal _gruppo;
      
      public GruppoPdcCGKey() : 
          base() {
      }
      
      public GruppoPdcCGKey(GruppoPdcCG currentEntity) : 
          base(currentEntity) {
      }
      
      /// <summary>
      /// When attached, the owner's value wins on read. A write updates both the local field and
      /// the owner, and the owner's setter stops re-entry because the value is then unchanged.
      /// </summary>
      [DataMember()]
      public decimal Gruppo {
        get {
          if ((this.EntityOwner != null)) {
            return ((GruppoPdcCG)(this.EntityOwner)).Gruppo;
          }
          return this._gruppo;
        }
        set {
          this._gruppo = value;
          if ((this.EntityOwner != null)) {
            ((GruppoPdcCG)(this.EntityOwner)).Gruppo = value;
          }
        }
      }
    }
    
    /// <summary>
    /// Physical table and column names for this entity's persisted properties.
    /// </summary>
    public static class DatabaseInformations {
      
      public const string TableName = "CG10_DESPDC";
      
      public const string Descr = "CG10_DESCR";
      
      public const string Gruppo = "CG10_GRUPPO";
      
      public const string Maskedit = "CG10_MASKEDIT";
      
      public const string Numlivcons = "CG10_NUMLIVCONS";
      
      public const string Numlivelli = "CG10_NUMLIVELLI";
    }
    
    /// <summary>
    /// Logical entity, set and property names. These strings match those passed to
    /// OnPropertyChanging and GetPropertyValue, so renaming a property means updating both.
    /// </summary>
    public static class Informations {
      
      public const string EntityName = "GruppoPdcCG";
      
      public const string EntitySetName = "GruppoPdcCGSet";

      public const string Descr = "Descr";
      
      public const string Gruppo = "Gruppo";
      
      public const string Maskedit = "Maskedit";
      
      public const string Numlivcons = "Numlivcons";
      
      public const string Numlivelli = "Numlivelli";

      public const string ProposteConti = "ProposteConti";
    }
  }
  
  /// <summary>
  /// Child entity keyed by Codice together with GruppoCg10, where GruppoCg10 comes from the owning
  /// GruppoPdcCG while attached.
  /// </summary>
  [DataContract(IsReference=true)]
  [MetadataType(typeof(PropostaContiPdcCG_Validations))]
  public class PropostaContiPdcCG : BaseEntity, IPropostaContiPDCContract, IEntityWithTypedKey<PropostaContiPdcCG.PropostaContiPdcCGKey> {
    
    private decimal _codice;
    
    private string _contoCg24;
    
    private decimal _gruppoCg10;

    /// <summary>
    /// Registers PropostaContiPdcCG_Validations as the metadata source for TypeDescriptor, in the
    /// same way as the group entity.
    /// </summary>
    static PropostaContiPdcCG() {
      TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(PropostaContiPdcCG), typeof(PropostaContiPdcCG_Validations)), typeof(PropostaContiPdcCG));
    }

    public PropostaContiPdcCG() : 
        base() {
    }
    
    [DataMember()]
    [Mandatory()]
    [WellFormedNumber(4, 0)]
    public decimal Codice {
      get {
        return this._codice;
      }
      set {
        if ((object.Equals(value, this._codice) != true)) {
          this.OnPropertyChanging("Codice");
          this._codice = value;
          this.OnPropertyChanged("Codice");
        }
      }
    }
    
    /// <summary>
    /// Mandatory text of at most 10 characters. It is returned as Conto through the
    /// IPropostaContiPDCContract interface.
    /// </summary>
    [DataMember()]
    [Mandatory()]
    [MaxTextLength(10)]
    public string ContoCg24 {
      get {
        return this._contoCg24;
      }
      set {
        if ((object.Equals(value, this._contoCg24) != true)) {
          this.OnPropertyChanging("ContoCg24");
          this._contoCg24 = value;
          this.OnPropertyChanged("ContoCg24");
        }
      }
    }
    
    /// <summary>
    /// Internal key part that outside code never sets directly. The Parent setter copies the
    /// group's Gruppo into it, and the key object can write it back.
    /// </summary>
    [DataMember()]
    [Mandatory()]
    [WellFormedNumber(2, 0)]
    internal decimal GruppoCg10 {
      get {
        // The comparison uses GruppoPdcCG's overloaded != operator, which calls == and then Equals
        // on the current parent.
        if ((this.Parent != default(GruppoPdcCG))) {
          decimal tmp = ((decimal)(this.Parent.GetPropertyValue(GruppoPdcCG.Informations.Gruppo)));
          // Reads the parent's Gruppo by property name at every access, so a later change to the
          // parent's Gruppo shows up here without any copy. For example, if the parent's Gruppo
          // goes from 3 to 7, this returns 7.
          return ((decimal)(this.Parent.GetPropertyValue(GruppoPdcCG.Informations.Gruppo)));
        }
        return this._gruppoCg10;
      }
      private set {
        // Notifications and the key update happen only when the value changes and no parent is
        // attached. With a parent attached, the value is just stored, because the getter ignores
        // the field anyway.
        if (((object.Equals(value, this._gruppoCg10) != true) 
              && (this.Parent == default(GruppoPdcCG)))) {
          this.OnPropertyChanging("GruppoCg10");
          // The field is set before the key so that, if the key's owner is this entity, the key
          // writing back into this setter finds an equal value and takes the quiet branch instead
          // of looping.
          this._gruppoCg10 = value;
          this.CurrentKey.GruppoCg10 = value;
          this.OnPropertyChanged("GruppoCg10");
        }
        else {
          // Used when attaching to a parent. For example, the Parent setter copies Gruppo 5 here,
          // and the value stays as the fallback once the parent is removed.
          this._gruppoCg10 = value;
        }
      }
    }
    
    public PropostaContiPdcCG.PropostaContiPdcCGKey CurrentKey {
      get {
        return ((PropostaContiPdcCG.PropostaContiPdcCGKey)(((IEntityWithKey)(this)).CurrentKey));
      }
    }
    
    [DataMember()]
    public GruppoPdcCG Parent {
      get {
        // The as cast yields null both when no parent is set and when ParentEntity is an entity of
        // another type.
        return (((IEntity)(this)).ParentEntity as GruppoPdcCG);
      }
      internal set {
        if ((object.Equals(value, ((IEntity)(this)).ParentEntity) != true)) {
          this.OnPropertyChanging("Parent");
          ((IEntity)(this)).ParentEntity = value;
          // Setting the parent to null skips the copy, so GruppoCg10 keeps the value taken at the
          // last attach.
          if ((value != default(GruppoPdcCG))) {
            this.GruppoCg10 = ((decimal)(this.Parent.GetPropertyValue(GruppoPdcCG.Informations.Gruppo)));
          }
          this.OnPropertyChanged("Parent");
        }
      }
    }
    
    bool IPropostaContiPDCContract.IsMastroCliente {
      get {
        return this.IsMastroCliente;
      }
    }
    
    bool IPropostaContiPDCContract.IsMastroFornitore {
      get {
        return this.IsMastroFornitore;
      }
    }
    
    string IPropostaContiPDCContract.Conto {
      get {
        return this.ContoCg24;
      }
    }
    
    /// <summary>
    /// True only when Codice is exactly 10. Because it tests a single value, it can never be true
    /// at the same time as IsMastroFornitore.
    /// </summary>
    public bool IsMastroCliente {
      get {
        return (this.Codice == 10);
      }
    }
    
    /// <summary>
    /// True only when Codice is exactly 20.
    /// </summary>
    public bool IsMastroFornitore {
      get {
        return (this.Codice == 20);
      }
    }
    
    public override bool Equals(object obj) {
      if ((base.Equals(obj) != true)) {
        return false;
      }
      PropostaContiPdcCG other = ((PropostaContiPdcCG)(obj));
      // Both key parts must match. GruppoCg10 is compared through its getter, so attached children
      // compare using their parents' current Gruppo.
      if (((object.Equals(this.Codice, other.Codice) != true) 
                  || (object.Equals(this.GruppoCg10, other.GruppoCg10) != true))) {
        return false;
      }
      if ((this.CustomEqualityEvaluationForAddedItems(other) != true)) {
        return false;
      }
      ICanExtendEntityEquals<PropostaContiPdcCG> extendedEntity = (this as ICanExtendEntityEquals<PropostaContiPdcCG>);
      if ((extendedEntity == null)) {
        return true;
      }
      return extendedEntity.ExtendEquals(other);
    }
    
    public override int GetHashCode() {
      // XORs the hashes of the two key parts, matching the fields Equals compares.
      int result = (this.Codice.GetHashCode() ^ this.GruppoCg10.GetHashCode());
      ICanExtendEntityEquals<PropostaContiPdcCG> extendedEntity = (this as ICanExtendEntityEquals<PropostaContiPdcCG>);
      if ((extendedEntity == null)) {
        return result;
      }
      return (result ^ extendedEntity.ExtendGetHashCode());
    }
    
    /// <summary>
    /// The same null handling as the group's operator: null == null is true, null == instance is
    /// false, and otherwise Equals decides.
    /// </summary>
    public static bool operator ==(PropostaContiPdcCG obj, PropostaContiPdcCG other) {
      if (((object)(obj) != null)) {
        return obj.Equals(other);
      }
      return (object)(other) == null;
    }
    
    public static bool operator !=(PropostaContiPdcCG obj, PropostaContiPdcCG other) {
      return (obj == other) != true;
    }
    
    public override IEntityKey CreateKey() {
      return new PropostaContiPdcCGKey();
    }
    
    public override IEntityKey CreateKey(IEntity currentEntity) {
      return new PropostaContiPdcCGKey(((PropostaContiPdcCG)(currentEntity)));
    }
    
    /// <summary>
    /// Two-part key. Each part reads from the owning child when attached, and otherwise from its
    /// local field.
    /// </summary>
    [DataContract(IsReference=true)]
    public class PropostaContiPdcCGKey : BaseKey {
      
      private decimal _codice;
      
      private decimal _gruppoCg10;
      
      public PropostaContiPdcCGKey() : 
          base() {
      }
      
      public PropostaContiPdcCGKey(PropostaContiPdcCG currentEntity) : 
          base(currentEntity) {
      }
      
      [DataMember()]
      public decimal Codice {
        get {
          if ((this.EntityOwner != null)) {
            return ((PropostaContiPdcCG)(this.EntityOwner)).Codice;
          }
          return this._codice;
        }
        set {
          this._codice = value;
          if ((this.EntityOwner != null)) {
            ((PropostaContiPdcCG)(this.EntityOwner)).Codice = value;
          }
        }
      }
      
      /// <summary>
      /// Writing through an attached key reaches the entity's private GruppoCg10 setter, and that
      /// setter only stores the value quietly if the entity has a parent.
      /// </summary>
      [DataMember()]
      public decimal GruppoCg10 {
        get {
          if ((this.EntityOwner != null)) {
            return ((PropostaContiPdcCG)(this.EntityOwner)).GruppoCg10;
          }
          return this._gruppoCg10;
        }
        set {
          this._gruppoCg10 = value;
          if ((this.EntityOwner != null)) {
            ((PropostaContiPdcCG)(this.EntityOwner)).GruppoCg10 = value;
          }
        }
      }
    }
    
    /// <summary>
    /// Physical table and column names for the child entity.
    /// </summary>
    public static class DatabaseInformations {
      
      public const string TableName = "CG36_PRSPDC";
      
      public const string Codice = "CG36_CODICE";
      
      public const string ContoCg24 = "CG36_CONTO_CG24";
      
      public const string GruppoCg10 = "CG36_GRUPPO_CG10";
    }
    
    /// <summary>
    /// Logical names. Parent is listed even though it has no column in DatabaseInformations.
    /// </summary>
    public static class Informations {
      
      public const string EntityName = "PropostaContiPdcCG";
      
      public const string EntitySetName = "PropostaContiPdcCGSet";

      public const string Codice = "Codice";
      
      public const string ContoCg24 = "ContoCg24";
      
      public const string GruppoCg10 = "GruppoCg10";

      public const string Parent = "Parent";
    }
  }
  
  /// <summary>
  /// Standalone entity with no parent or child relation, keyed by the pair Idprov and Provid rather
  /// than by Iddeslin.
  /// </summary>
  [DataContract(IsReference=true)]
  [MetadataType(typeof(DescrizioneLinguaCG_Validations))]
  public class DescrizioneLinguaCG : BaseEntity, IEntityWithTypedKey<DescrizioneLinguaCG.DescrizioneLinguaCGKey> {
    
    private string _codLinguaMg52;
    
    private string _descrizione;
    
    private decimal _iddeslin;
    
    private decimal _idprov;
    
    private decimal _provid;

    /// <summary>
    /// Registers DescrizioneLinguaCG_Validations as the metadata source for this type.
    /// </summary>
    static DescrizioneLinguaCG() {
      TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DescrizioneLinguaCG), typeof(DescrizioneLinguaCG_Validations)), typeof(DescrizioneLinguaCG));
    }

    public DescrizioneLinguaCG() : 
        base() {
    }
    
    [DataMember()]
    [Mandatory()]
    [MaxTextLength(4)]
    public string CodLinguaMg52 {
      get {
        return this._codLinguaMg52;
      }
      set {
        if ((object.Equals(value, this._codLinguaMg52) != true)) {
          this.OnPropertyChanging("CodLinguaMg52");
          this._codLinguaMg52 = value;
          this.OnPropertyChanged("CodLinguaMg52");
        }
      }
    }
    
    [MaxTextLength(512)]
    [DataMember()]
    public string Descrizione {
      get {
        return this._descrizione;
      }
      set {
        if ((object.Equals(value, this._descrizione) != true)) {
          this.OnPropertyChanging("Descrizione");
          this._descrizione = value;
          this.OnPropertyChanged("Descrizione");
        }
      }
    }
    
    /// <summary>
    /// Mandatory, but not part of the key, so Equals and GetHashCode ignore it.
    /// </summary>
    [WellFormedNumber(18, 0)]
    [DataMember()]
    [Mandatory()]
    public decimal Iddeslin {
      get {
        return this._iddeslin;
      }
      set {
        if ((object.Equals(value, this._iddeslin) != true)) {
          this.OnPropertyChanging("Iddeslin");
          this._iddeslin = value;
          this.OnPropertyChanged("Iddeslin");
        }
      }
    }
    
    [WellFormedNumber(18, 0)]
    [DataMember()]
    [Mandatory()]
    public decimal Idprov {
      get {
        return this._idprov;
      }
      set {
        if ((object.Equals(value, this._idprov) != true)) {
          this.OnPropertyChanging("Idprov");
          this._idprov = value;
          this.OnPropertyChanged("Idprov");
        }
      }
    }
    
    [DataMember()]
    [Mandatory()]
    [WellFormedNumber(4, 0)]
    public decimal Provid {
      get {
        return this._provid;
      }
      set {
        if ((object.Equals(value, this._provid) != true)) {
          this.OnPropertyChanging("Provid");
          this._provid = value;
          this.OnPropertyChanged("Provid");
        }
      }
    }
    
    public DescrizioneLinguaCG.DescrizioneLinguaCGKey CurrentKey {
      get {
        return ((DescrizioneLinguaCG.DescrizioneLinguaCGKey)(((IEntityWithKey)(this)).CurrentKey));
      }
    }
    
    public override bool Equals(object obj) {
      if ((base.Equals(obj) != true)) {
        return false;
      }
      DescrizioneLinguaCG other = ((DescrizioneLinguaCG)(obj));
      // Identity is the pair Idprov and Provid. Entities differing only in CodLinguaMg52,
      // Descrizione or Iddeslin are equal.
      if (((object.Equals(this.Idprov, other.Idprov) != true) 
                  || (object.Equals(this.Provid, other.Provid) != true))) {
        return false;
      }
      if ((this.CustomEqualityEvaluationForAddedItems(other) != true)) {
        return false;
      }
      ICanExtendEntityEquals<DescrizioneLinguaCG> extendedEntity = (this as ICanExtendEntityEquals<DescrizioneLinguaCG>);
      if ((extendedEntity == null)) {
        return true;
      }
      return extendedEntity.ExtendEquals(other);
    }
    
    public override int GetHashCode() {
      // XORs the hashes of the two key parts, consistent with the fields tested in Equals.
      int result = (this.Idprov.GetHashCode() ^ this.Provid.GetHashCode());
      ICanExtendEntityEquals<DescrizioneLinguaCG> extendedEntity = (this as ICanExtendEntityEquals<DescrizioneLinguaCG>);
      if ((extendedEntity == null)) {
        return result;
      }
      return (result ^ extendedEntity.ExtendGetHashCode());
    }
    
    /// <summary>
    /// A null left operand is equal only to a null right operand.
    /// </summary>
    public static bool operator ==(DescrizioneLinguaCG obj, DescrizioneLinguaCG other) {
      if (((object)(obj) != null)) {
        return obj.Equals(other);
      }
      return (object)(other) == null;
    }
    
    public static bool operator !=(DescrizioneLinguaCG obj, DescrizioneLinguaCG other) {
      return (obj == other) != true;
    }
    
    public override IEntityKey CreateKey() {
      return new DescrizioneLinguaCGKey();
    }
    
    public override IEntityKey CreateKey(IEntity currentEntity) {
      return new DescrizioneLinguaCGKey(((DescrizioneLinguaCG)(currentEntity)));
    }

    /// <summary>
    /// Key mirroring Idprov and Provid. The entity is the source of truth when the key is attached
    /// to one.
    /// </summary>
    [DataContract(IsReference=true)]
    public class DescrizioneLinguaCGKey : BaseKey {
      
      private decimal _idprov;
      
      private decimal _provid;
      
      public DescrizioneLinguaCGKey() : 
          base() {
      }
      
      public DescrizioneLinguaCGKey(DescrizioneLinguaCG currentEntity) : 
          base(currentEntity) {
      }
      
      [DataMember()]
      public decimal Idprov {
        get {
          if ((this.EntityOwner != null)) {
            return ((DescrizioneLinguaCG)(this.EntityOwner)).Idprov;
          }
          return this._idprov;
        }
        set {
          // The local field is always written first, so a detached key still holds the value; the
          // owner's setter ignores the write when the value is unchanged.
          this._idprov = value;
          if ((this.EntityOwner != null)) {
            ((DescrizioneLinguaCG)(this.EntityOwner)).Idprov = value;
          }
        }
      }
      
      [DataMember()]
      public decimal Provid {
        get {
          if ((this.EntityOwner != null)) {
            return ((DescrizioneLinguaCG)(this.EntityOwner)).Provid;
          }
          return this._provid;
        }
        set {
          this._provid = value;
          if ((this.EntityOwner != null)) {
            ((DescrizioneLinguaCG)(this.EntityOwner)).Provid = value;
          }
        }
      }
    }
    
    /// <summary>
    /// Physical table and column names for the description entity.
    /// </summary>
    public static class DatabaseInformations {
      
      public const string TableName = "CG0L_DESLINGUA";
      
      public const string CodLinguaMg52 = "CG0L_CODLINGUA_MG52";
      
      public const string Descrizione = "CG0L_DESCRIZIONE";
      
      public const string Iddeslin = "CG0L_IDDESLIN";
      
      public const string Idprov = "CG0L_IDPROV";
      
      public const string Provid = "CG0L_PROVID";
    }
    
    /// <summary>
    /// Logical entity, set and property names used with the property-name strings in this class.
    /// </summary>
    public static class Informations {
      
      public const string EntityName = "DescrizioneLinguaCG";
      
      public const string EntitySetName = "DescrizioneLinguaCGSet";

      public const string CodLinguaMg52 = "CodLinguaMg52";
      
      public const string Descrizione = "Descrizione";
      
      public const string Iddeslin = "Iddeslin";
      
      public const string Idprov = "Idprov";

      public const string Provid = "Provid";
    }
  }
}
