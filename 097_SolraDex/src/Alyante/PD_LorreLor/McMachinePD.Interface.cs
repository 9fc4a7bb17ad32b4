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
  #region McMachinePD


  /// <summary>
  /// No Metadata Documentation available.
  /// </summary>
  [DataContract(IsReference = true), MetadataType(typeof(McMachinePD_Validations))]
  public class McMachinePD : BaseEntity, IEntityWithTypedKey<McMachinePD.McMachinePDKey>
  {

    /// <summary>
    /// Runs once per application domain, before the first instance is created or any static member
    /// of McMachinePD is used. The registration below is therefore in place before anything reads
    /// this type's attributes.
    /// </summary>
    static McMachinePD()
    {
	// TypeDescriptor does not honour MetadataType by itself. This provider makes it report
	// attributes declared on McMachinePD_Validations as if they were on McMachinePD; without it,
	// TypeDescriptor lookups return only the attributes written directly on these properties.
	TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(McMachinePD), typeof(McMachinePD_Validations)), typeof(McMachinePD));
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
      // Internal, so other assemblies get no setter and see the record as read-only.
      // DataContractSerializer can still assign non-public setters, so deserialization goes
      // through this setter and its change hooks.
      internal set
      {
        // object.Equals on boxed decimals compares value, not scale. With 1.0 stored, assigning
        // 1.00 counts as equal, so nothing is raised and the stored value keeps one decimal place.
        if (!object.Equals(value, _azienda))
        {
          // Raised before the write, so handlers still read the old value; OnPropertyChanged
          // follows the write. Both carry the property name from Informations, never the column
          // name from DatabaseInformations.
          OnPropertyChanging(Informations.Azienda);
          _azienda = value;
          OnPropertyChanged(Informations.Azienda);
        }

      }
    }
    /// <summary>
    /// A decimal cannot be null. Until assigned, Azienda reads as 0, and assigning 0 to a fresh
    /// instance raises no events.
    /// </summary>
    private decimal _azienda;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(20)]
    public string Centro
    {
      get
      {
        return _centro;
      }
      internal set
      {
        // Strings compare ordinally and case-sensitively. Changing "ab" to "AB" raises both
        // events, and going from null to an empty string also counts as a change.
        if (!object.Equals(value, _centro))
        {
          OnPropertyChanging(Informations.Centro);
          _centro = value;
          OnPropertyChanged(Informations.Centro);
        }

      }
    }
    private string _centro;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
    public string Descrizione
    {
      get
      {
        return _descrizione;
      }
      internal set
      {
        if (!object.Equals(value, _descrizione))
        {
          // The notified name is Descrizione but the view column is Descrizione_macchina, so
          // listeners must match on the property name.
          OnPropertyChanging(Informations.Descrizione);
          _descrizione = value;
          OnPropertyChanged(Informations.Descrizione);
        }

      }
    }
    private string _descrizione;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(20)]
    public string Macchina
    {
      get
      {
        return _macchina;
      }
      internal set
      {
        if (!object.Equals(value, _macchina))
        {
          OnPropertyChanging(Informations.Macchina);
          _macchina = value;
          OnPropertyChanged(Informations.Macchina);
        }

      }
    }
    private string _macchina;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(5)]
    public string Reparto
    {
      get
      {
        return _reparto;
      }
      internal set
      {
        if (!object.Equals(value, _reparto))
        {
          OnPropertyChanging(Informations.Reparto);
          _reparto = value;
          OnPropertyChanged(Informations.Reparto);
        }

      }
    }
    private string _reparto;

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
        if (!object.Equals(value, _valenza))
        {
          OnPropertyChanging(Informations.Valenza);
          _valenza = value;
          OnPropertyChanged(Informations.Valenza);
        }

      }
    }
    /// <summary>
    /// Defaults to 0. An int never exceeds 10 digits in magnitude (2147483647), the same 10 passed
    /// to WellFormedNumber above.
    /// </summary>
    private int _valenza;

    /// <summary>
    /// The current entity key.
    /// </summary>
    public McMachinePDKey CurrentKey
    {
      get
      {
        // The cast assumes the stored key is a McMachinePDKey, which both CreateKey overloads
        // below produce. A key of another type throws InvalidCastException here.
        return (McMachinePDKey)((IEntityWithKey)this).CurrentKey;
      }
    }

    /// <summary>
    /// Creates a new McMachinePDKey class instance.
    /// </summary>
    /// <returns></returns>
    public override IEntityKey CreateKey()
    {
      return new McMachinePDKey();
    }


    /// <summary>
    /// Creates a new McMachinePDKey class instance for the given entity.
    /// </summary>
    /// <param name="currentEntity"></param>
    /// <returns></returns>
    public override IEntityKey CreateKey(IEntity currentEntity)
    {
      // An entity of another type throws InvalidCastException at this cast. A null entity passes
      // the cast and reaches the key constructor as null.
      return new McMachinePDKey((McMachinePD)currentEntity);
    }
    #endregion

    #region McMachinePDKey
    /// <summary>
    /// The McMachinePD key class.
    /// </summary>
    [DataContract(IsReference = true)]
    public class McMachinePDKey : BaseKey
    {
      /// <summary>
      /// Initializes a new McMachinePDKey instance.
      /// </summary>
      public McMachinePDKey()
      {
      }

      /// <summary>
      /// Initializes a new McMachinePDKey instance for the given entity.
      /// </summary>
      /// <param name="currentEntity"></param>
      public McMachinePDKey(McMachinePD currentEntity) : base(currentEntity)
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
      public const string TableName = "PLVW_MACCHINE";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Azienda = "Azienda";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Centro = "Parte_di_centro";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Descrizione = "Descrizione_macchina";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Macchina = "Codice_macchina";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Reparto = "Parte_di_reparto";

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
      public const string EntityName = "McMachinePD";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string EntitySetName = "McMachinePDSet";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Azienda = "Azienda";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Centro = "Centro";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Descrizione = "Descrizione";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Macchina = "Macchina";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Reparto = "Reparto";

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
  public class McMachinePDSet : EntityCollection<McMachinePD>
  {

    /// <summary>
    /// Initializes a new McMachinePDSet.
    /// </summary>
    public McMachinePDSet() : base()
    {
    }

    /// <summary>
    /// Initializes a new McMachinePDSet with the given List of McMachinePD.
    /// </summary>
    public McMachinePDSet(List<McMachinePD> list) : base(list)
    {
    }

    /// <summary>
    /// Initializes a new McMachinePDSet with the given single entity.
    /// </summary>
    public McMachinePDSet(BaseEntity entity) : base(entity)
    {
    }
  }

  /// <summary>
  /// No Metadata Documentation available.
  /// </summary>
  public class McMachinePD_Validations
  {
  }
  #endregion
}
