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
  #region McProductionOrderPD


  /// <summary>
  /// No Metadata Documentation available.
  /// </summary>
  [DataContract(IsReference = true), MetadataType(typeof(McProductionOrderPD_Validations))]
  public class McProductionOrderPD : BaseEntity, IEntityWithTypedKey<McProductionOrderPD.McProductionOrderPDKey>
  {

    /// <summary>
    /// Runs once per application domain before McProductionOrderPD is first touched, so the
    /// provider below is registered before any attribute is read through TypeDescriptor.
    /// </summary>
    static McProductionOrderPD()
    {
	// Without this call, TypeDescriptor ignores the MetadataType attribute and never includes
	// attributes declared on McProductionOrderPD_Validations in what it reports for this type.
	TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(McProductionOrderPD), typeof(McProductionOrderPD_Validations)), typeof(McProductionOrderPD));
    }



    #region Properties Regional Section

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(25)]
    public string Articolo
    {
      get
      {
        return _articolo;
      }
      // Internal setter: other assemblies cannot change an order, but DataContractSerializer can.
      // Deserialization therefore runs through this path and calls the change hooks.
      internal set
      {
        // Strings compare ordinally and case-sensitively. Null and an empty string are different
        // values, so switching between them raises both events.
        if (!object.Equals(value, _articolo))
        {
          // Changing is raised before the write and Changed after it, so a Changing handler can
          // still read the old Articolo value. Keep this order when editing any setter in this
          // class.
          OnPropertyChanging(Informations.Articolo);
          _articolo = value;
          OnPropertyChanged(Informations.Articolo);
        }

      }
    }
    private string _articolo;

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
      internal set
      {
        // object.Equals on decimals compares value only. With 1.0 held, assigning 1 or 1.00 is
        // ignored, so the stored scale is whatever was first assigned.
        if (!object.Equals(value, _azienda))
        {
          OnPropertyChanging(Informations.Azienda);
          _azienda = value;
          OnPropertyChanged(Informations.Azienda);
        }

      }
    }
    /// <summary>
    /// Never null; an unset Azienda reads as 0.
    /// </summary>
    private decimal _azienda;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(25)]
    public string CodCiclo
    {
      get
      {
        return _codCiclo;
      }
      internal set
      {
        if (!object.Equals(value, _codCiclo))
        {
          OnPropertyChanging(Informations.CodCiclo);
          _codCiclo = value;
          OnPropertyChanged(Informations.CodCiclo);
        }

      }
    }
    private string _codCiclo;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(8,0)]
    public Nullable < decimal > CodCliente
    {
      get
      {
        return _codCliente;
      }
      internal set
      {
        // A nullable with no value boxes to null. Null to null is therefore no change, but null to
        // 0 is a change and raises both events.
        if (!object.Equals(value, _codCliente))
        {
          OnPropertyChanging(Informations.CodCliente);
          _codCliente = value;
          OnPropertyChanged(Informations.CodCliente);
        }

      }
    }
    /// <summary>
    /// Carries no Mandatory attribute, and null is the default until assigned.
    /// </summary>
    private Nullable < decimal > _codCliente;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    public Nullable < DateTime > DataConsegna
    {
      get
      {
        return _dataConsegna;
      }
      internal set
      {
        // DateTime equality compares ticks and ignores Kind. A Utc and a Local value with the same
        // ticks count as equal, so the Kind already stored is kept.
        if (!object.Equals(value, _dataConsegna))
        {
          OnPropertyChanging(Informations.DataConsegna);
          _dataConsegna = value;
          OnPropertyChanged(Informations.DataConsegna);
        }

      }
    }
    private Nullable < DateTime > _dataConsegna;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    public Nullable < DateTime > DataLancio
    {
      get
      {
        return _dataLancio;
      }
      internal set
      {
        // Null to a date raises both events, and assigning the same date again raises none.
        if (!object.Equals(value, _dataLancio))
        {
          OnPropertyChanging(Informations.DataLancio);
          _dataLancio = value;
          OnPropertyChanged(Informations.DataLancio);
        }

      }
    }
    private Nullable < DateTime > _dataLancio;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(1600)]
    public string DescrArticolo
    {
      get
      {
        return _descrArticolo;
      }
      internal set
      {
        if (!object.Equals(value, _descrArticolo))
        {
          // Notified as DescrArticolo, while the view column is Descrizione. On McMachinePD a
          // property named Descrizione maps to a different column, so match on this name.
          OnPropertyChanging(Informations.DescrArticolo);
          _descrArticolo = value;
          OnPropertyChanged(Informations.DescrArticolo);
        }

      }
    }
    private string _descrArticolo;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(14)]
    public string Documento
    {
      get
      {
        return _documento;
      }
      // Same internal setter as the rest: assigning from outside this assembly does not compile.
      internal set
      {
        if (!object.Equals(value, _documento))
        {
          OnPropertyChanging(Informations.Documento);
          _documento = value;
          OnPropertyChanged(Informations.Documento);
        }

      }
    }
    private string _documento;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    public Nullable < DateTime > Lastchange
    {
      get
      {
        return _lastchange;
      }
      internal set
      {
        // Same rule as the other dates: a value that differs from the stored one only in Kind is
        // treated as unchanged and not written.
        if (!object.Equals(value, _lastchange))
        {
          OnPropertyChanging(Informations.Lastchange);
          _lastchange = value;
          OnPropertyChanged(Informations.Lastchange);
        }

      }
    }
    private Nullable < DateTime > _lastchange;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(2)]
    public string MagPref
    {
      get
      {
        return _magPref;
      }
      internal set
      {
        if (!object.Equals(value, _magPref))
        {
          OnPropertyChanging(Informations.MagPref);
          _magPref = value;
          OnPropertyChanged(Informations.MagPref);
        }

      }
    }
    private string _magPref;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
    [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(7,0)]
    public decimal NumDoc
    {
      get
      {
        return _numDoc;
      }
      internal set
      {
        // A number such as 1234567 is compared by value, so 1234567.0 assigned over it counts as
        // equal and raises nothing.
        if (!object.Equals(value, _numDoc))
        {
          OnPropertyChanging(Informations.NumDoc);
          _numDoc = value;
          OnPropertyChanged(Informations.NumDoc);
        }

      }
    }
    private decimal _numDoc;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(12)]
    public string NumReg
    {
      get
      {
        return _numReg;
      }
      internal set
      {
        // NumReg is text, unlike NumDoc. "001" and "1" are different values here, and switching
        // between them raises both events.
        if (!object.Equals(value, _numReg))
        {
          OnPropertyChanging(Informations.NumReg);
          _numReg = value;
          OnPropertyChanged(Informations.NumReg);
        }

      }
    }
    private string _numReg;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
    [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2,0)]
    public decimal PriorOrdine
    {
      get
      {
        return _priorOrdine;
      }
      internal set
      {
        if (!object.Equals(value, _priorOrdine))
        {
          OnPropertyChanging(Informations.PriorOrdine);
          _priorOrdine = value;
          OnPropertyChanged(Informations.PriorOrdine);
        }

      }
    }
    private decimal _priorOrdine;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
    [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(6,0)]
    public decimal ProgRiga
    {
      get
      {
        return _progRiga;
      }
      internal set
      {
        if (!object.Equals(value, _progRiga))
        {
          OnPropertyChanging(Informations.ProgRiga);
          _progRiga = value;
          OnPropertyChanged(Informations.ProgRiga);
        }

      }
    }
    private decimal _progRiga;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(9,3)]
    public Nullable < decimal > QtaMovimentazione
    {
      get
      {
        return _qtaMovimentazione;
      }
      internal set
      {
        // Null to 0 is a change; 0 to 0.000 is not, and the field keeps 0 without the three
        // decimal places.
        if (!object.Equals(value, _qtaMovimentazione))
        {
          OnPropertyChanging(Informations.QtaMovimentazione);
          _qtaMovimentazione = value;
          OnPropertyChanged(Informations.QtaMovimentazione);
        }

      }
    }
    private Nullable < decimal > _qtaMovimentazione;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(14,3)]
    public Nullable < decimal > QtaOrdinata
    {
      get
      {
        return _qtaOrdinata;
      }
      internal set
      {
        // Null and 0 differ, so setting 0 on a fresh order raises both events, unlike QtaVersata
        // where 0 is already held.
        if (!object.Equals(value, _qtaOrdinata))
        {
          OnPropertyChanging(Informations.QtaOrdinata);
          _qtaOrdinata = value;
          OnPropertyChanged(Informations.QtaOrdinata);
        }

      }
    }
    /// <summary>
    /// Null until assigned, unlike QtaVersata, which is a plain decimal and reads as 0.
    /// </summary>
    private Nullable < decimal > _qtaOrdinata;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
    [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(14,3)]
    public decimal QtaVersata
    {
      get
      {
        return _qtaVersata;
      }
      internal set
      {
        // Scale is ignored here too. Assigning 5 over 5.000 counts as equal, so the field keeps
        // 5.000 and no notification is raised.
        if (!object.Equals(value, _qtaVersata))
        {
          OnPropertyChanging(Informations.QtaVersata);
          _qtaVersata = value;
          OnPropertyChanged(Informations.QtaVersata);
        }

      }
    }
    /// <summary>
    /// A non-nullable decimal, so an unset quantity reads as 0 rather than null.
    /// </summary>
    private decimal _qtaVersata;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(60)]
    public string RagioneSociale
    {
      get
      {
        return _ragioneSociale;
      }
      internal set
      {
        if (!object.Equals(value, _ragioneSociale))
        {
          // Listeners see RagioneSociale, while the view column is RagioneSociale_cliente.
          OnPropertyChanging(Informations.RagioneSociale);
          _ragioneSociale = value;
          OnPropertyChanged(Informations.RagioneSociale);
        }

      }
    }
    private string _ragioneSociale;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(2)]
    public string Sezionale
    {
      get
      {
        return _sezionale;
      }
      internal set
      {
        // Ordinal comparison: "A " with a trailing space and "A" differ, so either assignment over
        // the other counts as a change.
        if (!object.Equals(value, _sezionale))
        {
          OnPropertyChanging(Informations.Sezionale);
          _sezionale = value;
          OnPropertyChanged(Informations.Sezionale);
        }

      }
    }
    private string _sezionale;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
    public byte StatoAvanzamento
    {
      get
      {
        return _statoAvanzamento;
      }
      internal set
      {
        // Bytes compare by value. A fresh instance already holds 0, so assigning 0 as the first
        // value raises neither event.
        if (!object.Equals(value, _statoAvanzamento))
        {
          OnPropertyChanging(Informations.StatoAvanzamento);
          _statoAvanzamento = value;
          OnPropertyChanged(Informations.StatoAvanzamento);
        }

      }
    }
    /// <summary>
    /// Range 0 to 255. A byte cannot be null, so an unset StatoAvanzamento reads as 0.
    /// </summary>
    private byte _statoAvanzamento;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(3)]
    public string UmQta
    {
      get
      {
        return _umQta;
      }
      internal set
      {
        if (!object.Equals(value, _umQta))
        {
          OnPropertyChanging(Informations.UmQta);
          _umQta = value;
          OnPropertyChanged(Informations.UmQta);
        }

      }
    }
    private string _umQta;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(20)]
    public string Variante
    {
      get
      {
        return _variante;
      }
      internal set
      {
        if (!object.Equals(value, _variante))
        {
          OnPropertyChanging(Informations.Variante);
          _variante = value;
          OnPropertyChanged(Informations.Variante);
        }

      }
    }
    private string _variante;

    /// <summary>
    /// No Summary Documentation Available.
    /// </summary>
    [DataMember]
    [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2,0)]
    public Nullable < decimal > VersCiclo
    {
      get
      {
        return _versCiclo;
      }
      internal set
      {
        // A nullable decimal: null to 1 raises both events, while 1 to 1.0 raises none.
        if (!object.Equals(value, _versCiclo))
        {
          OnPropertyChanging(Informations.VersCiclo);
          _versCiclo = value;
          OnPropertyChanged(Informations.VersCiclo);
        }

      }
    }
    private Nullable < decimal > _versCiclo;

    /// <summary>
    /// The current entity key.
    /// </summary>
    public McProductionOrderPDKey CurrentKey
    {
      get
      {
        // The cast holds while the key comes from CreateKey below; any other key type throws
        // InvalidCastException here.
        return (McProductionOrderPDKey)((IEntityWithKey)this).CurrentKey;
      }
    }

    /// <summary>
    /// Creates a new McProductionOrderPDKey class instance.
    /// </summary>
    /// <returns></returns>
    public override IEntityKey CreateKey()
    {
      // CurrentKey relies on every key of this entity being a McProductionOrderPDKey, which this
      // overload returns.
      return new McProductionOrderPDKey();
    }


    /// <summary>
    /// Creates a new McProductionOrderPDKey class instance for the given entity.
    /// </summary>
    /// <param name="currentEntity"></param>
    /// <returns></returns>
    public override IEntityKey CreateKey(IEntity currentEntity)
    {
      // Throws InvalidCastException for any other entity type. A null entity passes the cast and
      // reaches the key constructor.
      return new McProductionOrderPDKey((McProductionOrderPD)currentEntity);
    }
    #endregion

    #region McProductionOrderPDKey
    /// <summary>
    /// The McProductionOrderPD key class.
    /// </summary>
    [DataContract(IsReference = true)]
    public class McProductionOrderPDKey : BaseKey
    {
      /// <summary>
      /// Initializes a new McProductionOrderPDKey instance.
      /// </summary>
      public McProductionOrderPDKey()
      {
      }

      /// <summary>
      /// Initializes a new McProductionOrderPDKey instance for the given entity.
      /// </summary>
      /// <param name="currentEntity"></param>
      public McProductionOrderPDKey(McProductionOrderPD currentEntity) : base(currentEntity)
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
      public const string TableName = "PLVW_ORDPROD";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Articolo = "Codice_articolo";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Azienda = "Azienda";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string CodCiclo = "Codice_ciclo";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string CodCliente = "Codice_cliente";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string DataConsegna = "Data_consegna";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string DataLancio = "Data_lancio";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string DescrArticolo = "Descrizione";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Documento = "Codice_documento";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Lastchange = "Last_change";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string MagPref = "Codice_MagPref";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string NumDoc = "Numero_documento";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string NumReg = "Numero_registrazione";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string PriorOrdine = "Priorita_ordine";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string ProgRiga = "Progressivo_riga";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string QtaMovimentazione = "Qta_movimentazione";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string QtaOrdinata = "Qta_ordinata";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string QtaVersata = "Qta_versata";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string RagioneSociale = "RagioneSociale_cliente";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Sezionale = "Sezionale_documento";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string StatoAvanzamento = "Stato_avanzamento";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string UmQta = "Um_Quantita";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Variante = "Codice_variante";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string VersCiclo = "Versione_ciclo";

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
      public const string EntityName = "McProductionOrderPD";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string EntitySetName = "McProductionOrderPDSet";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Articolo = "Articolo";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Azienda = "Azienda";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string CodCiclo = "CodCiclo";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string CodCliente = "CodCliente";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string DataConsegna = "DataConsegna";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string DataLancio = "DataLancio";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string DescrArticolo = "DescrArticolo";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Documento = "Documento";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Lastchange = "Lastchange";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string MagPref = "MagPref";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string NumDoc = "NumDoc";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string NumReg = "NumReg";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string PriorOrdine = "PriorOrdine";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string ProgRiga = "ProgRiga";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string QtaMovimentazione = "QtaMovimentazione";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string QtaOrdinata = "QtaOrdinata";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string QtaVersata = "QtaVersata";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string RagioneSociale = "RagioneSociale";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Sezionale = "Sezionale";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string StatoAvanzamento = "StatoAvanzamento";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string UmQta = "UmQta";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string Variante = "Variante";

      /// <summary>
      /// No Summary Documentation Available.
      /// </summary>
      public const string VersCiclo = "VersCiclo";

    }

    #endregion
  }

  /// <summary>
  /// No Metadata Documentation available.
  /// </summary>
  [DataContract]
  public class McProductionOrderPDSet : EntityCollection<McProductionOrderPD>
  {

    /// <summary>
    /// Initializes a new McProductionOrderPDSet.
    /// </summary>
    public McProductionOrderPDSet() : base()
    {
    }

    /// <summary>
    /// Initializes a new McProductionOrderPDSet with the given List of McProductionOrderPD.
    /// </summary>
    public McProductionOrderPDSet(List<McProductionOrderPD> list) : base(list)
    {
    }

    /// <summary>
    /// Initializes a new McProductionOrderPDSet with the given single entity.
    /// </summary>
    public McProductionOrderPDSet(BaseEntity entity) : base(entity)
    {
    }
  }

  /// <summary>
  /// No Metadata Documentation available.
  /// </summary>
  public class McProductionOrderPD_Validations
  {
  }
  #endregion
}
