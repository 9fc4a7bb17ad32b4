using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.ServiceModel;
using System.ServiceModel.Channels;


namespace SolraDex.Alyante.PD_LorreLor
{
  #region McOperatorPD


  /// <summary>
  /// No Metadata Documentation available.
  /// </summary>
  [DataContract(IsReference = true), MetadataType(typeof(McOperatorPD_Validations))]
  public class McOperatorPD : BaseEntity, IEntityWithTypedKey<McOperatorPD.McOperatorPDKey>
  {

    /// <summary>
    /// Runs once per application domain before McOperatorPD is first used, so the attribute
    /// provider is registered ahead of any attribute lookup.
    /// </summary>
    static McOperatorPD()
    {
	// Merges attributes declared on McOperatorPD_Validations into what TypeDescriptor reports for
	// McOperatorPD. The MetadataType attribute on the class has no effect on TypeDescriptor
	// without this call.
	TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(McOperatorPD), typeof(McOperatorPD_Validations)), typeof(McOperatorPD));
    }



    #region Properties Regional Section

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
    [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(5,0)]
    public decimal Azienda
    {
      get
      {
        return _azienda;
      }
      // Other assemblies get no setter. Deserialization still assigns through it, so the change
      // hooks run while a record is read in.
      internal set
      {
        // Decimal equality ignores scale, so 7 and 7.00 are the same value here. The second
        // assignment is dropped and the first form is kept.
        if (!object.Equals(value, _azienda))
        {
          OnPropertyChanging(Informations.Azienda);
          _azienda = value;
          OnPropertyChanged(Informations.Azienda);
        }

      }
    }
    /// <summary>
    /// Reads as 0 until assigned; being a value type it is never null.
    /// </summary>
    private decimal _azienda;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(81)]
    public string Nome
    {
      get
      {
        return _nome;
      }
      internal set
      {
        if (!object.Equals(value, _nome))
        {
          // The notified name is Nome while the view column is Cognome_nome, so bindings and
          // listeners must use Nome.
          OnPropertyChanging(Informations.Nome);
          _nome = value;
          OnPropertyChanged(Informations.Nome);
        }

      }
    }
    private string _nome;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(5)]
    public string Operatore
    {
      get
      {
        return _operatore;
      }
      internal set
      {
        // Ordinal, case-sensitive comparison: "op1" and "OP1" differ and raise both events, while
        // reassigning the same code raises none.
        if (!object.Equals(value, _operatore))
        {
          // OnPropertyChanging runs before the field changes and OnPropertyChanged after, so a
          // Changing handler sees the previous value.
          OnPropertyChanging(Informations.Operatore);
          _operatore = value;
          OnPropertyChanged(Informations.Operatore);
        }

      }
    }
    private string _operatore;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(5)]
    public string Qualifica
    {
      get
      {
        return _qualifica;
      }
      internal set
      {
        if (!object.Equals(value, _qualifica))
        {
          OnPropertyChanging(Informations.Qualifica);
          _qualifica = value;
          OnPropertyChanged(Informations.Qualifica);
        }

      }
    }
    private string _qualifica;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
    [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(10,0)]
    public int Valenza
    {
      get
      {
        return _valenza;
      }
      internal set
      {
        // Boxed ints compare by value. Assigning 0 to a fresh instance raises nothing, since 0 is
        // already held.
        if (!object.Equals(value, _valenza))
        {
          OnPropertyChanging(Informations.Valenza);
          _valenza = value;
          OnPropertyChanged(Informations.Valenza);
        }

      }
    }
    /// <summary>
    /// Defaults to 0. An int never exceeds 10 digits in magnitude (2147483647), matching the 10
    /// declared by WellFormedNumber.
    /// </summary>
    private int _valenza;

    /// <summary>
    /// The current entity key.
    /// </summary>
    public McOperatorPDKey CurrentKey
    {
      get
      {
        // Throws InvalidCastException if the stored key is not a McOperatorPDKey; both CreateKey
        // overloads below return that type.
        return (McOperatorPDKey)((IEntityWithKey)this).CurrentKey;
      }
    }

    /// <summary>
    /// Creates a new McOperatorPDKey class instance.
    /// </summary>
    /// <returns></returns>
    public override IEntityKey CreateKey()
    {
      return new McOperatorPDKey();
    }


    /// <summary>
    /// Creates a new McOperatorPDKey class instance for the given entity.
    /// </summary>
    /// <param name="currentEntity"></param>
    /// <returns></returns>
    public override IEntityKey CreateKey(IEntity currentEntity)
    {
      // A different entity type fails this cast with InvalidCastException. A null entity is let
      // through to the key constructor.
      return new McOperatorPDKey((McOperatorPD)currentEntity);
    }
    #endregion

    #region McOperatorPDKey
    /// <summary>
    /// The McOperatorPD key class.
    /// </summary>
    [DataContract(IsReference = true)]
    public class McOperatorPDKey : BaseKey
    {
      /// <summary>
      /// Initializes a new McOperatorPDKey instance.
      /// </summary>
      public McOperatorPDKey()
      {
      }

      /// <summary>
      /// Initializes a new McOperatorPDKey instance for the given entity.
      /// </summary>
      /// <param name="currentEntity"></param>
      public McOperatorPDKey(McOperatorPD currentEntity) : base(currentEntity)
      {
      }


    }
    #endregion

    #region Database Informations


    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    public static class DatabaseInformations          
    {

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string TableName = "PLVW_OPERATORI";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Azienda = "Azienda";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Nome = "Cognome_nome";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Operatore = "Codice_operatore";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Qualifica = "Qualifica";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Valenza = "Valenza";

    }

    #endregion
    #region Informations


    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    public static class Informations
    {

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string EntityName = "McOperatorPD";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string EntitySetName = "McOperatorPDSet";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Azienda = "Azienda";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Nome = "Nome";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Operatore = "Operatore";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Qualifica = "Qualifica";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Valenza = "Valenza";

    }

    #endregion
  }

  /// <summary>
  /// No Metadata Documentation available.
  /// </summary>
  [DataContract]
  public class McOperatorPDSet : EntityCollection<McOperatorPD>
  {

    /// <summary>
    /// Initializes a new McOperatorPDSet.
    /// </summary>
    public McOperatorPDSet() : base()
    {
    }

    /// <summary>
    /// Initializes a new McOperatorPDSet with the given List of McOperatorPD.
    /// </summary>
    public McOperatorPDSet(List<McOperatorPD> list) : base(list)
    {
    }

    /// <summary>
    /// Initializes a new McOperatorPDSet with the given single entity.
    /// </summary>
    public McOperatorPDSet(BaseEntity entity) : base(entity)
    {
    }
  }

  /// <summary>
  /// No Metadata Documentation available.
  /// </summary>
  public class McOperatorPD_Validations
  {
  }
  #endregion
}
