// Written by hand in the style of the Thrift generator: the .thrift files of the hub are not in the tree,
// so the fields are the ones that the callers in 056 and 019 (and 185's hub client) use.
using System;
using System.Collections.Generic;
using System.Text;
using Thrift;
using Thrift.Protocol;

namespace com.solradex.anagrafe.thrift
{

  /// <summary>
  /// A licensed package; the dates are milliseconds since 1970-01-01 (UTC).
  /// </summary>
  [Serializable]
  public class Licenza : TBase
  {
    private string _pacchetto;
    private long _pacchettoAttivatoIl;
    private long _pacchettoScadenzaIl;

    public string Pacchetto
    {
      get
      {
        return _pacchetto;
      }
      set
      {
        __isset.pacchetto = true;
        this._pacchetto = value;
      }
    }

    public long PacchettoAttivatoIl
    {
      get
      {
        return _pacchettoAttivatoIl;
      }
      set
      {
        __isset.pacchettoAttivatoIl = true;
        this._pacchettoAttivatoIl = value;
      }
    }

    public long PacchettoScadenzaIl
    {
      get
      {
        return _pacchettoScadenzaIl;
      }
      set
      {
        __isset.pacchettoScadenzaIl = true;
        this._pacchettoScadenzaIl = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool pacchetto;
      public bool pacchettoAttivatoIl;
      public bool pacchettoScadenzaIl;
    }

    public Licenza() {
    }

    public void Read (TProtocol iprot)
    {
      iprot.IncrementRecursionDepth();
      try
      {
        TField field;
        iprot.ReadStructBegin();
        while (true)
        {
          field = iprot.ReadFieldBegin();
          if (field.Type == TType.Stop) { 
            break;
          }
          switch (field.ID)
          {
            case 1:
              if (field.Type == TType.String) {
                Pacchetto = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.I64) {
                PacchettoAttivatoIl = iprot.ReadI64();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 3:
              if (field.Type == TType.I64) {
                PacchettoScadenzaIl = iprot.ReadI64();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            default: 
              TProtocolUtil.Skip(iprot, field.Type);
              break;
          }
          iprot.ReadFieldEnd();
        }
        iprot.ReadStructEnd();
      }
      finally
      {
        iprot.DecrementRecursionDepth();
      }
    }

    public void Write(TProtocol oprot) {
      oprot.IncrementRecursionDepth();
      try
      {
        TStruct struc = new TStruct("Licenza");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (Pacchetto != null && __isset.pacchetto) {
          field.Name = "pacchetto";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Pacchetto);
          oprot.WriteFieldEnd();
        }
        if (__isset.pacchettoAttivatoIl) {
          field.Name = "pacchettoAttivatoIl";
          field.Type = TType.I64;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          oprot.WriteI64(PacchettoAttivatoIl);
          oprot.WriteFieldEnd();
        }
        if (__isset.pacchettoScadenzaIl) {
          field.Name = "pacchettoScadenzaIl";
          field.Type = TType.I64;
          field.ID = 3;
          oprot.WriteFieldBegin(field);
          oprot.WriteI64(PacchettoScadenzaIl);
          oprot.WriteFieldEnd();
        }
        oprot.WriteFieldStop();
        oprot.WriteStructEnd();
      }
      finally
      {
        oprot.DecrementRecursionDepth();
      }
    }

    public override string ToString() {
      StringBuilder __sb = new StringBuilder("Licenza(");
      bool __first = true;
      if (Pacchetto != null && __isset.pacchetto) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Pacchetto: ");
        __sb.Append(Pacchetto);
      }
      if (__isset.pacchettoAttivatoIl) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("PacchettoAttivatoIl: ");
        __sb.Append(PacchettoAttivatoIl);
      }
      if (__isset.pacchettoScadenzaIl) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("PacchettoScadenzaIl: ");
        __sb.Append(PacchettoScadenzaIl);
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// Outcome of the SOLBERO registration of a company.
  /// </summary>
  [Serializable]
  public class Solbero : TBase
  {
    private long _dataAggiornatoSOLBERO;
    private string _esitoSOLBERO;

    public long DataAggiornatoSOLBERO
    {
      get
      {
        return _dataAggiornatoSOLBERO;
      }
      set
      {
        __isset.dataAggiornatoSOLBERO = true;
        this._dataAggiornatoSOLBERO = value;
      }
    }

    public string EsitoSOLBERO
    {
      get
      {
        return _esitoSOLBERO;
      }
      set
      {
        __isset.esitoSOLBERO = true;
        this._esitoSOLBERO = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool dataAggiornatoSOLBERO;
      public bool esitoSOLBERO;
    }

    public Solbero() {
    }

    public void Read (TProtocol iprot)
    {
      iprot.IncrementRecursionDepth();
      try
      {
        TField field;
        iprot.ReadStructBegin();
        while (true)
        {
          field = iprot.ReadFieldBegin();
          if (field.Type == TType.Stop) { 
            break;
          }
          switch (field.ID)
          {
            case 1:
              if (field.Type == TType.I64) {
                DataAggiornatoSOLBERO = iprot.ReadI64();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.String) {
                EsitoSOLBERO = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            default: 
              TProtocolUtil.Skip(iprot, field.Type);
              break;
          }
          iprot.ReadFieldEnd();
        }
        iprot.ReadStructEnd();
      }
      finally
      {
        iprot.DecrementRecursionDepth();
      }
    }

    public void Write(TProtocol oprot) {
      oprot.IncrementRecursionDepth();
      try
      {
        TStruct struc = new TStruct("Solbero");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (__isset.dataAggiornatoSOLBERO) {
          field.Name = "dataAggiornatoSOLBERO";
          field.Type = TType.I64;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteI64(DataAggiornatoSOLBERO);
          oprot.WriteFieldEnd();
        }
        if (EsitoSOLBERO != null && __isset.esitoSOLBERO) {
          field.Name = "esitoSOLBERO";
          field.Type = TType.String;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(EsitoSOLBERO);
          oprot.WriteFieldEnd();
        }
        oprot.WriteFieldStop();
        oprot.WriteStructEnd();
      }
      finally
      {
        oprot.DecrementRecursionDepth();
      }
    }

    public override string ToString() {
      StringBuilder __sb = new StringBuilder("Solbero(");
      bool __first = true;
      if (__isset.dataAggiornatoSOLBERO) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("DataAggiornatoSOLBERO: ");
        __sb.Append(DataAggiornatoSOLBERO);
      }
      if (EsitoSOLBERO != null && __isset.esitoSOLBERO) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("EsitoSOLBERO: ");
        __sb.Append(EsitoSOLBERO);
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// A company of a professional, identified by its SIA code.
  /// </summary>
  [Serializable]
  public class Azienda : TBase
  {
    private string _codiceFiscaleOPIva;
    private string _ragioneSociale;
    private string _sia;
    private string _tipoSia;
    private long _aggiornatoIl;
    private long _ultimaLettura;
    private List<string> _iban;
    private Solbero _solbero;
    private List<Licenza> _licenze;

    public string CodiceFiscaleOPIva
    {
      get
      {
        return _codiceFiscaleOPIva;
      }
      set
      {
        __isset.codiceFiscaleOPIva = true;
        this._codiceFiscaleOPIva = value;
      }
    }

    public string RagioneSociale
    {
      get
      {
        return _ragioneSociale;
      }
      set
      {
        __isset.ragioneSociale = true;
        this._ragioneSociale = value;
      }
    }

    public string Sia
    {
      get
      {
        return _sia;
      }
      set
      {
        __isset.sia = true;
        this._sia = value;
      }
    }

    public string TipoSia
    {
      get
      {
        return _tipoSia;
      }
      set
      {
        __isset.tipoSia = true;
        this._tipoSia = value;
      }
    }

    public long AggiornatoIl
    {
      get
      {
        return _aggiornatoIl;
      }
      set
      {
        __isset.aggiornatoIl = true;
        this._aggiornatoIl = value;
      }
    }

    public long UltimaLettura
    {
      get
      {
        return _ultimaLettura;
      }
      set
      {
        __isset.ultimaLettura = true;
        this._ultimaLettura = value;
      }
    }

    public List<string> Iban
    {
      get
      {
        return _iban;
      }
      set
      {
        __isset.iban = true;
        this._iban = value;
      }
    }

    public Solbero Solbero
    {
      get
      {
        return _solbero;
      }
      set
      {
        __isset.solbero = true;
        this._solbero = value;
      }
    }

    public List<Licenza> Licenze
    {
      get
      {
        return _licenze;
      }
      set
      {
        __isset.licenze = true;
        this._licenze = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool codiceFiscaleOPIva;
      public bool ragioneSociale;
      public bool sia;
      public bool tipoSia;
      public bool aggiornatoIl;
      public bool ultimaLettura;
      public bool iban;
      public bool solbero;
      public bool licenze;
    }

    public Azienda() {
    }

    public void Read (TProtocol iprot)
    {
      iprot.IncrementRecursionDepth();
      try
      {
        TField field;
        iprot.ReadStructBegin();
        while (true)
        {
          field = iprot.ReadFieldBegin();
          if (field.Type == TType.Stop) { 
            break;
          }
          switch (field.ID)
          {
            case 1:
              if (field.Type == TType.String) {
                CodiceFiscaleOPIva = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.String) {
                RagioneSociale = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 3:
              if (field.Type == TType.String) {
                Sia = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 4:
              if (field.Type == TType.String) {
                TipoSia = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 5:
              if (field.Type == TType.I64) {
                AggiornatoIl = iprot.ReadI64();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 6:
              if (field.Type == TType.I64) {
                UltimaLettura = iprot.ReadI64();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 7:
              if (field.Type == TType.List) {
                {
                  Iban = new List<string>();
                  TList _list1 = iprot.ReadListBegin();
                  for( int _i2 = 0; _i2 < _list1.Count; ++_i2)
                  {
                    string _elem3;
                    _elem3 = iprot.ReadString();
                    Iban.Add(_elem3);
                  }
                  iprot.ReadListEnd();
                }
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 8:
              if (field.Type == TType.Struct) {
                Solbero = new Solbero();
                Solbero.Read(iprot);
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 9:
              if (field.Type == TType.List) {
                {
                  Licenze = new List<Licenza>();
                  TList _list4 = iprot.ReadListBegin();
                  for( int _i5 = 0; _i5 < _list4.Count; ++_i5)
                  {
                    Licenza _elem6;
                    _elem6 = new Licenza();
                    _elem6.Read(iprot);
                    Licenze.Add(_elem6);
                  }
                  iprot.ReadListEnd();
                }
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            default: 
              TProtocolUtil.Skip(iprot, field.Type);
              break;
          }
          iprot.ReadFieldEnd();
        }
        iprot.ReadStructEnd();
      }
      finally
      {
        iprot.DecrementRecursionDepth();
      }
    }

    public void Write(TProtocol oprot) {
      oprot.IncrementRecursionDepth();
      try
      {
        TStruct struc = new TStruct("Azienda");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (CodiceFiscaleOPIva != null && __isset.codiceFiscaleOPIva) {
          field.Name = "codiceFiscaleOPIva";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(CodiceFiscaleOPIva);
          oprot.WriteFieldEnd();
        }
        if (RagioneSociale != null && __isset.ragioneSociale) {
          field.Name = "ragioneSociale";
          field.Type = TType.String;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(RagioneSociale);
          oprot.WriteFieldEnd();
        }
        if (Sia != null && __isset.sia) {
          field.Name = "sia";
          field.Type = TType.String;
          field.ID = 3;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Sia);
          oprot.WriteFieldEnd();
        }
        if (TipoSia != null && __isset.tipoSia) {
          field.Name = "tipoSia";
          field.Type = TType.String;
          field.ID = 4;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(TipoSia);
          oprot.WriteFieldEnd();
        }
        if (__isset.aggiornatoIl) {
          field.Name = "aggiornatoIl";
          field.Type = TType.I64;
          field.ID = 5;
          oprot.WriteFieldBegin(field);
          oprot.WriteI64(AggiornatoIl);
          oprot.WriteFieldEnd();
        }
        if (__isset.ultimaLettura) {
          field.Name = "ultimaLettura";
          field.Type = TType.I64;
          field.ID = 6;
          oprot.WriteFieldBegin(field);
          oprot.WriteI64(UltimaLettura);
          oprot.WriteFieldEnd();
        }
        if (Iban != null && __isset.iban) {
          field.Name = "iban";
          field.Type = TType.List;
          field.ID = 7;
          oprot.WriteFieldBegin(field);
          {
            oprot.WriteListBegin(new TList(TType.String, Iban.Count));
            foreach (string _iter7 in Iban)
            {
              oprot.WriteString(_iter7);
            }
            oprot.WriteListEnd();
          }
          oprot.WriteFieldEnd();
        }
        if (Solbero != null && __isset.solbero) {
          field.Name = "solbero";
          field.Type = TType.Struct;
          field.ID = 8;
          oprot.WriteFieldBegin(field);
          Solbero.Write(oprot);
          oprot.WriteFieldEnd();
        }
        if (Licenze != null && __isset.licenze) {
          field.Name = "licenze";
          field.Type = TType.List;
          field.ID = 9;
          oprot.WriteFieldBegin(field);
          {
            oprot.WriteListBegin(new TList(TType.Struct, Licenze.Count));
            foreach (Licenza _iter8 in Licenze)
            {
              _iter8.Write(oprot);
            }
            oprot.WriteListEnd();
          }
          oprot.WriteFieldEnd();
        }
        oprot.WriteFieldStop();
        oprot.WriteStructEnd();
      }
      finally
      {
        oprot.DecrementRecursionDepth();
      }
    }

    public override string ToString() {
      StringBuilder __sb = new StringBuilder("Azienda(");
      bool __first = true;
      if (CodiceFiscaleOPIva != null && __isset.codiceFiscaleOPIva) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("CodiceFiscaleOPIva: ");
        __sb.Append(CodiceFiscaleOPIva);
      }
      if (RagioneSociale != null && __isset.ragioneSociale) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("RagioneSociale: ");
        __sb.Append(RagioneSociale);
      }
      if (Sia != null && __isset.sia) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Sia: ");
        __sb.Append(Sia);
      }
      if (TipoSia != null && __isset.tipoSia) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("TipoSia: ");
        __sb.Append(TipoSia);
      }
      if (__isset.aggiornatoIl) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("AggiornatoIl: ");
        __sb.Append(AggiornatoIl);
      }
      if (__isset.ultimaLettura) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("UltimaLettura: ");
        __sb.Append(UltimaLettura);
      }
      if (Iban != null && __isset.iban) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Iban: ");
        __sb.Append(Iban== null ? "<null>" : Iban.ToString());
      }
      if (Solbero != null && __isset.solbero) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Solbero: ");
        __sb.Append(Solbero== null ? "<null>" : Solbero.ToString());
      }
      if (Licenze != null && __isset.licenze) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Licenze: ");
        __sb.Append(Licenze== null ? "<null>" : Licenze.ToString());
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// A professional of the registry with its licences and companies.
  /// </summary>
  [Serializable]
  public class Professionista : TBase
  {
    private string _codiceFiscaleOPiva;
    private string _ragsoc;
    private string _eMail;
    private string _idPostazione;
    private string _rivenditore;
    private string _subId;
    private long _aggiornatoIl;
    private bool _attivoSOLBERO;
    private bool _attivoTS;
    private int _maxLicenze;
    private int _libereLicenze;
    private List<Licenza> _licenze;
    private List<Azienda> _aziende;

    public string CodiceFiscaleOPiva
    {
      get
      {
        return _codiceFiscaleOPiva;
      }
      set
      {
        __isset.codiceFiscaleOPiva = true;
        this._codiceFiscaleOPiva = value;
      }
    }

    public string Ragsoc
    {
      get
      {
        return _ragsoc;
      }
      set
      {
        __isset.ragsoc = true;
        this._ragsoc = value;
      }
    }

    public string EMail
    {
      get
      {
        return _eMail;
      }
      set
      {
        __isset.eMail = true;
        this._eMail = value;
      }
    }

    public string IdPostazione
    {
      get
      {
        return _idPostazione;
      }
      set
      {
        __isset.idPostazione = true;
        this._idPostazione = value;
      }
    }

    public string Rivenditore
    {
      get
      {
        return _rivenditore;
      }
      set
      {
        __isset.rivenditore = true;
        this._rivenditore = value;
      }
    }

    public string SubId
    {
      get
      {
        return _subId;
      }
      set
      {
        __isset.subId = true;
        this._subId = value;
      }
    }

    public long AggiornatoIl
    {
      get
      {
        return _aggiornatoIl;
      }
      set
      {
        __isset.aggiornatoIl = true;
        this._aggiornatoIl = value;
      }
    }

    public bool AttivoSOLBERO
    {
      get
      {
        return _attivoSOLBERO;
      }
      set
      {
        __isset.attivoSOLBERO = true;
        this._attivoSOLBERO = value;
      }
    }

    public bool AttivoTS
    {
      get
      {
        return _attivoTS;
      }
      set
      {
        __isset.attivoTS = true;
        this._attivoTS = value;
      }
    }

    public int MaxLicenze
    {
      get
      {
        return _maxLicenze;
      }
      set
      {
        __isset.maxLicenze = true;
        this._maxLicenze = value;
      }
    }

    public int LibereLicenze
    {
      get
      {
        return _libereLicenze;
      }
      set
      {
        __isset.libereLicenze = true;
        this._libereLicenze = value;
      }
    }

    public List<Licenza> Licenze
    {
      get
      {
        return _licenze;
      }
      set
      {
        __isset.licenze = true;
        this._licenze = value;
      }
    }

    public List<Azienda> Aziende
    {
      get
      {
        return _aziende;
      }
      set
      {
        __isset.aziende = true;
        this._aziende = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool codiceFiscaleOPiva;
      public bool ragsoc;
      public bool eMail;
      public bool idPostazione;
      public bool rivenditore;
      public bool subId;
      public bool aggiornatoIl;
      public bool attivoSOLBERO;
      public bool attivoTS;
      public bool maxLicenze;
      public bool libereLicenze;
      public bool licenze;
      public bool aziende;
    }

    public Professionista() {
    }

    public void Read (TProtocol iprot)
    {
      iprot.IncrementRecursionDepth();
      try
      {
        TField field;
        iprot.ReadStructBegin();
        while (true)
        {
          field = iprot.ReadFieldBegin();
          if (field.Type == TType.Stop) { 
            break;
          }
          switch (field.ID)
          {
            case 1:
              if (field.Type == TType.String) {
                CodiceFiscaleOPiva = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.String) {
                Ragsoc = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 3:
              if (field.Type == TType.String) {
                EMail = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 4:
              if (field.Type == TType.String) {
                IdPostazione = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 5:
              if (field.Type == TType.String) {
                Rivenditore = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 6:
              if (field.Type == TType.String) {
                SubId = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 7:
              if (field.Type == TType.I64) {
                AggiornatoIl = iprot.ReadI64();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 8:
              if (field.Type == TType.Bool) {
                AttivoSOLBERO = iprot.ReadBool();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 9:
              if (field.Type == TType.Bool) {
                AttivoTS = iprot.ReadBool();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 10:
              if (field.Type == TType.I32) {
                MaxLicenze = iprot.ReadI32();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 11:
              if (field.Type == TType.I32) {
                LibereLicenze = iprot.ReadI32();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 12:
              if (field.Type == TType.List) {
                {
                  Licenze = new List<Licenza>();
                  TList _list9 = iprot.ReadListBegin();
                  for( int _i10 = 0; _i10 < _list9.Count; ++_i10)
                  {
                    Licenza _elem11;
                    _elem11 = new Licenza();
                    _elem11.Read(iprot);
                    Licenze.Add(_elem11);
                  }
                  iprot.ReadListEnd();
                }
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 13:
              if (field.Type == TType.List) {
                {
                  Aziende = new List<Azienda>();
                  TList _list12 = iprot.ReadListBegin();
                  for( int _i13 = 0; _i13 < _list12.Count; ++_i13)
                  {
                    Azienda _elem14;
                    _elem14 = new Azienda();
                    _elem14.Read(iprot);
                    Aziende.Add(_elem14);
                  }
                  iprot.ReadListEnd();
                }
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            default: 
              TProtocolUtil.Skip(iprot, field.Type);
              break;
          }
          iprot.ReadFieldEnd();
        }
        iprot.ReadStructEnd();
      }
      finally
      {
        iprot.DecrementRecursionDepth();
      }
    }

    public void Write(TProtocol oprot) {
      oprot.IncrementRecursionDepth();
      try
      {
        TStruct struc = new TStruct("Professionista");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (CodiceFiscaleOPiva != null && __isset.codiceFiscaleOPiva) {
          field.Name = "codiceFiscaleOPiva";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(CodiceFiscaleOPiva);
          oprot.WriteFieldEnd();
        }
        if (Ragsoc != null && __isset.ragsoc) {
          field.Name = "ragsoc";
          field.Type = TType.String;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Ragsoc);
          oprot.WriteFieldEnd();
        }
        if (EMail != null && __isset.eMail) {
          field.Name = "eMail";
          field.Type = TType.String;
          field.ID = 3;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(EMail);
          oprot.WriteFieldEnd();
        }
        if (IdPostazione != null && __isset.idPostazione) {
          field.Name = "idPostazione";
          field.Type = TType.String;
          field.ID = 4;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(IdPostazione);
          oprot.WriteFieldEnd();
        }
        if (Rivenditore != null && __isset.rivenditore) {
          field.Name = "rivenditore";
          field.Type = TType.String;
          field.ID = 5;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Rivenditore);
          oprot.WriteFieldEnd();
        }
        if (SubId != null && __isset.subId) {
          field.Name = "subId";
          field.Type = TType.String;
          field.ID = 6;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(SubId);
          oprot.WriteFieldEnd();
        }
        if (__isset.aggiornatoIl) {
          field.Name = "aggiornatoIl";
          field.Type = TType.I64;
          field.ID = 7;
          oprot.WriteFieldBegin(field);
          oprot.WriteI64(AggiornatoIl);
          oprot.WriteFieldEnd();
        }
        if (__isset.attivoSOLBERO) {
          field.Name = "attivoSOLBERO";
          field.Type = TType.Bool;
          field.ID = 8;
          oprot.WriteFieldBegin(field);
          oprot.WriteBool(AttivoSOLBERO);
          oprot.WriteFieldEnd();
        }
        if (__isset.attivoTS) {
          field.Name = "attivoTS";
          field.Type = TType.Bool;
          field.ID = 9;
          oprot.WriteFieldBegin(field);
          oprot.WriteBool(AttivoTS);
          oprot.WriteFieldEnd();
        }
        if (__isset.maxLicenze) {
          field.Name = "maxLicenze";
          field.Type = TType.I32;
          field.ID = 10;
          oprot.WriteFieldBegin(field);
          oprot.WriteI32(MaxLicenze);
          oprot.WriteFieldEnd();
        }
        if (__isset.libereLicenze) {
          field.Name = "libereLicenze";
          field.Type = TType.I32;
          field.ID = 11;
          oprot.WriteFieldBegin(field);
          oprot.WriteI32(LibereLicenze);
          oprot.WriteFieldEnd();
        }
        if (Licenze != null && __isset.licenze) {
          field.Name = "licenze";
          field.Type = TType.List;
          field.ID = 12;
          oprot.WriteFieldBegin(field);
          {
            oprot.WriteListBegin(new TList(TType.Struct, Licenze.Count));
            foreach (Licenza _iter15 in Licenze)
            {
              _iter15.Write(oprot);
            }
            oprot.WriteListEnd();
          }
          oprot.WriteFieldEnd();
        }
        if (Aziende != null && __isset.aziende) {
          field.Name = "aziende";
          field.Type = TType.List;
          field.ID = 13;
          oprot.WriteFieldBegin(field);
          {
            oprot.WriteListBegin(new TList(TType.Struct, Aziende.Count));
            foreach (Azienda _iter16 in Aziende)
            {
              _iter16.Write(oprot);
            }
            oprot.WriteListEnd();
          }
          oprot.WriteFieldEnd();
        }
        oprot.WriteFieldStop();
        oprot.WriteStructEnd();
      }
      finally
      {
        oprot.DecrementRecursionDepth();
      }
    }

    public override string ToString() {
      StringBuilder __sb = new StringBuilder("Professionista(");
      bool __first = true;
      if (CodiceFiscaleOPiva != null && __isset.codiceFiscaleOPiva) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("CodiceFiscaleOPiva: ");
        __sb.Append(CodiceFiscaleOPiva);
      }
      if (Ragsoc != null && __isset.ragsoc) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Ragsoc: ");
        __sb.Append(Ragsoc);
      }
      if (EMail != null && __isset.eMail) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("EMail: ");
        __sb.Append(EMail);
      }
      if (IdPostazione != null && __isset.idPostazione) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("IdPostazione: ");
        __sb.Append(IdPostazione);
      }
      if (Rivenditore != null && __isset.rivenditore) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Rivenditore: ");
        __sb.Append(Rivenditore);
      }
      if (SubId != null && __isset.subId) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("SubId: ");
        __sb.Append(SubId);
      }
      if (__isset.aggiornatoIl) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("AggiornatoIl: ");
        __sb.Append(AggiornatoIl);
      }
      if (__isset.attivoSOLBERO) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("AttivoSOLBERO: ");
        __sb.Append(AttivoSOLBERO);
      }
      if (__isset.attivoTS) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("AttivoTS: ");
        __sb.Append(AttivoTS);
      }
      if (__isset.maxLicenze) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("MaxLicenze: ");
        __sb.Append(MaxLicenze);
      }
      if (__isset.libereLicenze) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("LibereLicenze: ");
        __sb.Append(LibereLicenze);
      }
      if (Licenze != null && __isset.licenze) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Licenze: ");
        __sb.Append(Licenze== null ? "<null>" : Licenze.ToString());
      }
      if (Aziende != null && __isset.aziende) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Aziende: ");
        __sb.Append(Aziende== null ? "<null>" : Aziende.ToString());
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// No caller in the tree sets or reads a field of this struct, so it carries none; unknown
  /// fields from a peer are skipped.
  /// </summary>
  [Serializable]
  public class CreaProfessionista : TBase
  {
    public CreaProfessionista() {
    }

    public void Read (TProtocol iprot)
    {
      iprot.IncrementRecursionDepth();
      try
      {
        TField field;
        iprot.ReadStructBegin();
        while (true)
        {
          field = iprot.ReadFieldBegin();
          if (field.Type == TType.Stop) { 
            break;
          }
          switch (field.ID)
          {
            default: 
              TProtocolUtil.Skip(iprot, field.Type);
              break;
          }
          iprot.ReadFieldEnd();
        }
        iprot.ReadStructEnd();
      }
      finally
      {
        iprot.DecrementRecursionDepth();
      }
    }

    public void Write(TProtocol oprot) {
      oprot.IncrementRecursionDepth();
      try
      {
        TStruct struc = new TStruct("CreaProfessionista");
        oprot.WriteStructBegin(struc);
        oprot.WriteFieldStop();
        oprot.WriteStructEnd();
      }
      finally
      {
        oprot.DecrementRecursionDepth();
      }
    }

    public override string ToString() {
      StringBuilder __sb = new StringBuilder("CreaProfessionista(");
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// Names a company: the owning professional and the SIA code.
  /// </summary>
  [Serializable]
  public class CFSia : TBase
  {
    private string _codiceFiscaleOPIva;
    private string _sia;

    public string CodiceFiscaleOPIva
    {
      get
      {
        return _codiceFiscaleOPIva;
      }
      set
      {
        __isset.codiceFiscaleOPIva = true;
        this._codiceFiscaleOPIva = value;
      }
    }

    public string Sia
    {
      get
      {
        return _sia;
      }
      set
      {
        __isset.sia = true;
        this._sia = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool codiceFiscaleOPIva;
      public bool sia;
    }

    public CFSia() {
    }

    public void Read (TProtocol iprot)
    {
      iprot.IncrementRecursionDepth();
      try
      {
        TField field;
        iprot.ReadStructBegin();
        while (true)
        {
          field = iprot.ReadFieldBegin();
          if (field.Type == TType.Stop) { 
            break;
          }
          switch (field.ID)
          {
            case 1:
              if (field.Type == TType.String) {
                CodiceFiscaleOPIva = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.String) {
                Sia = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            default: 
              TProtocolUtil.Skip(iprot, field.Type);
              break;
          }
          iprot.ReadFieldEnd();
        }
        iprot.ReadStructEnd();
      }
      finally
      {
        iprot.DecrementRecursionDepth();
      }
    }

    public void Write(TProtocol oprot) {
      oprot.IncrementRecursionDepth();
      try
      {
        TStruct struc = new TStruct("CFSia");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (CodiceFiscaleOPIva != null && __isset.codiceFiscaleOPIva) {
          field.Name = "codiceFiscaleOPIva";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(CodiceFiscaleOPIva);
          oprot.WriteFieldEnd();
        }
        if (Sia != null && __isset.sia) {
          field.Name = "sia";
          field.Type = TType.String;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Sia);
          oprot.WriteFieldEnd();
        }
        oprot.WriteFieldStop();
        oprot.WriteStructEnd();
      }
      finally
      {
        oprot.DecrementRecursionDepth();
      }
    }

    public override string ToString() {
      StringBuilder __sb = new StringBuilder("CFSia(");
      bool __first = true;
      if (CodiceFiscaleOPIva != null && __isset.codiceFiscaleOPIva) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("CodiceFiscaleOPIva: ");
        __sb.Append(CodiceFiscaleOPIva);
      }
      if (Sia != null && __isset.sia) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Sia: ");
        __sb.Append(Sia);
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// The data of a new company.
  /// </summary>
  [Serializable]
  public class CreaAzienda : TBase
  {
    private string _codiceFiscaleOPIva;
    private string _ragioneSociale;
    private string _sia;
    private string _tipoSia;

    public string CodiceFiscaleOPIva
    {
      get
      {
        return _codiceFiscaleOPIva;
      }
      set
      {
        __isset.codiceFiscaleOPIva = true;
        this._codiceFiscaleOPIva = value;
      }
    }

    public string RagioneSociale
    {
      get
      {
        return _ragioneSociale;
      }
      set
      {
        __isset.ragioneSociale = true;
        this._ragioneSociale = value;
      }
    }

    public string Sia
    {
      get
      {
        return _sia;
      }
      set
      {
        __isset.sia = true;
        this._sia = value;
      }
    }

    public string TipoSia
    {
      get
      {
        return _tipoSia;
      }
      set
      {
        __isset.tipoSia = true;
        this._tipoSia = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool codiceFiscaleOPIva;
      public bool ragioneSociale;
      public bool sia;
      public bool tipoSia;
    }

    public CreaAzienda() {
    }

    public void Read (TProtocol iprot)
    {
      iprot.IncrementRecursionDepth();
      try
      {
        TField field;
        iprot.ReadStructBegin();
        while (true)
        {
          field = iprot.ReadFieldBegin();
          if (field.Type == TType.Stop) { 
            break;
          }
          switch (field.ID)
          {
            case 1:
              if (field.Type == TType.String) {
                CodiceFiscaleOPIva = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.String) {
                RagioneSociale = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 3:
              if (field.Type == TType.String) {
                Sia = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 4:
              if (field.Type == TType.String) {
                TipoSia = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            default: 
              TProtocolUtil.Skip(iprot, field.Type);
              break;
          }
          iprot.ReadFieldEnd();
        }
        iprot.ReadStructEnd();
      }
      finally
      {
        iprot.DecrementRecursionDepth();
      }
    }

    public void Write(TProtocol oprot) {
      oprot.IncrementRecursionDepth();
      try
      {
        TStruct struc = new TStruct("CreaAzienda");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (CodiceFiscaleOPIva != null && __isset.codiceFiscaleOPIva) {
          field.Name = "codiceFiscaleOPIva";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(CodiceFiscaleOPIva);
          oprot.WriteFieldEnd();
        }
        if (RagioneSociale != null && __isset.ragioneSociale) {
          field.Name = "ragioneSociale";
          field.Type = TType.String;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(RagioneSociale);
          oprot.WriteFieldEnd();
        }
        if (Sia != null && __isset.sia) {
          field.Name = "sia";
          field.Type = TType.String;
          field.ID = 3;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Sia);
          oprot.WriteFieldEnd();
        }
        if (TipoSia != null && __isset.tipoSia) {
          field.Name = "tipoSia";
          field.Type = TType.String;
          field.ID = 4;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(TipoSia);
          oprot.WriteFieldEnd();
        }
        oprot.WriteFieldStop();
        oprot.WriteStructEnd();
      }
      finally
      {
        oprot.DecrementRecursionDepth();
      }
    }

    public override string ToString() {
      StringBuilder __sb = new StringBuilder("CreaAzienda(");
      bool __first = true;
      if (CodiceFiscaleOPIva != null && __isset.codiceFiscaleOPIva) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("CodiceFiscaleOPIva: ");
        __sb.Append(CodiceFiscaleOPIva);
      }
      if (RagioneSociale != null && __isset.ragioneSociale) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("RagioneSociale: ");
        __sb.Append(RagioneSociale);
      }
      if (Sia != null && __isset.sia) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Sia: ");
        __sb.Append(Sia);
      }
      if (TipoSia != null && __isset.tipoSia) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("TipoSia: ");
        __sb.Append(TipoSia);
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// A new company for the professional named by CodiceFiscaleOPIva.
  /// </summary>
  [Serializable]
  public class CFAzienda : TBase
  {
    private string _codiceFiscaleOPIva;
    private CreaAzienda _azienda;

    public string CodiceFiscaleOPIva
    {
      get
      {
        return _codiceFiscaleOPIva;
      }
      set
      {
        __isset.codiceFiscaleOPIva = true;
        this._codiceFiscaleOPIva = value;
      }
    }

    public CreaAzienda Azienda
    {
      get
      {
        return _azienda;
      }
      set
      {
        __isset.azienda = true;
        this._azienda = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool codiceFiscaleOPIva;
      public bool azienda;
    }

    public CFAzienda() {
    }

    public void Read (TProtocol iprot)
    {
      iprot.IncrementRecursionDepth();
      try
      {
        TField field;
        iprot.ReadStructBegin();
        while (true)
        {
          field = iprot.ReadFieldBegin();
          if (field.Type == TType.Stop) { 
            break;
          }
          switch (field.ID)
          {
            case 1:
              if (field.Type == TType.String) {
                CodiceFiscaleOPIva = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.Struct) {
                Azienda = new CreaAzienda();
                Azienda.Read(iprot);
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            default: 
              TProtocolUtil.Skip(iprot, field.Type);
              break;
          }
          iprot.ReadFieldEnd();
        }
        iprot.ReadStructEnd();
      }
      finally
      {
        iprot.DecrementRecursionDepth();
      }
    }

    public void Write(TProtocol oprot) {
      oprot.IncrementRecursionDepth();
      try
      {
        TStruct struc = new TStruct("CFAzienda");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (CodiceFiscaleOPIva != null && __isset.codiceFiscaleOPIva) {
          field.Name = "codiceFiscaleOPIva";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(CodiceFiscaleOPIva);
          oprot.WriteFieldEnd();
        }
        if (Azienda != null && __isset.azienda) {
          field.Name = "azienda";
          field.Type = TType.Struct;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          Azienda.Write(oprot);
          oprot.WriteFieldEnd();
        }
        oprot.WriteFieldStop();
        oprot.WriteStructEnd();
      }
      finally
      {
        oprot.DecrementRecursionDepth();
      }
    }

    public override string ToString() {
      StringBuilder __sb = new StringBuilder("CFAzienda(");
      bool __first = true;
      if (CodiceFiscaleOPIva != null && __isset.codiceFiscaleOPIva) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("CodiceFiscaleOPIva: ");
        __sb.Append(CodiceFiscaleOPIva);
      }
      if (Azienda != null && __isset.azienda) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Azienda: ");
        __sb.Append(Azienda== null ? "<null>" : Azienda.ToString());
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// Refused input (a code, a SIA, a missing field).
  /// </summary>
  [Serializable]
  public class ValidationException : TException, TBase
  {
    private string _code;
    private string _message;

    public string Code
    {
      get
      {
        return _code;
      }
      set
      {
        __isset.code = true;
        this._code = value;
      }
    }

    public string Message
    {
      get
      {
        return _message;
      }
      set
      {
        __isset.message = true;
        this._message = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool code;
      public bool message;
    }

    public ValidationException() {
    }

    public void Read (TProtocol iprot)
    {
      iprot.IncrementRecursionDepth();
      try
      {
        TField field;
        iprot.ReadStructBegin();
        while (true)
        {
          field = iprot.ReadFieldBegin();
          if (field.Type == TType.Stop) { 
            break;
          }
          switch (field.ID)
          {
            case 1:
              if (field.Type == TType.String) {
                Code = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.String) {
                Message = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            default: 
              TProtocolUtil.Skip(iprot, field.Type);
              break;
          }
          iprot.ReadFieldEnd();
        }
        iprot.ReadStructEnd();
      }
      finally
      {
        iprot.DecrementRecursionDepth();
      }
    }

    public void Write(TProtocol oprot) {
      oprot.IncrementRecursionDepth();
      try
      {
        TStruct struc = new TStruct("ValidationException");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (Code != null && __isset.code) {
          field.Name = "code";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Code);
          oprot.WriteFieldEnd();
        }
        if (Message != null && __isset.message) {
          field.Name = "message";
          field.Type = TType.String;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Message);
          oprot.WriteFieldEnd();
        }
        oprot.WriteFieldStop();
        oprot.WriteStructEnd();
      }
      finally
      {
        oprot.DecrementRecursionDepth();
      }
    }

    public override string ToString() {
      StringBuilder __sb = new StringBuilder("ValidationException(");
      bool __first = true;
      if (Code != null && __isset.code) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Code: ");
        __sb.Append(Code);
      }
      if (Message != null && __isset.message) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Message: ");
        __sb.Append(Message);
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// Any other failure of the registry service.
  /// </summary>
  [Serializable]
  public class GenericError : TException, TBase
  {
    private string _code;
    private string _message;

    public string Code
    {
      get
      {
        return _code;
      }
      set
      {
        __isset.code = true;
        this._code = value;
      }
    }

    public string Message
    {
      get
      {
        return _message;
      }
      set
      {
        __isset.message = true;
        this._message = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool code;
      public bool message;
    }

    public GenericError() {
    }

    public void Read (TProtocol iprot)
    {
      iprot.IncrementRecursionDepth();
      try
      {
        TField field;
        iprot.ReadStructBegin();
        while (true)
        {
          field = iprot.ReadFieldBegin();
          if (field.Type == TType.Stop) { 
            break;
          }
          switch (field.ID)
          {
            case 1:
              if (field.Type == TType.String) {
                Code = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.String) {
                Message = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            default: 
              TProtocolUtil.Skip(iprot, field.Type);
              break;
          }
          iprot.ReadFieldEnd();
        }
        iprot.ReadStructEnd();
      }
      finally
      {
        iprot.DecrementRecursionDepth();
      }
    }

    public void Write(TProtocol oprot) {
      oprot.IncrementRecursionDepth();
      try
      {
        TStruct struc = new TStruct("GenericError");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (Code != null && __isset.code) {
          field.Name = "code";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Code);
          oprot.WriteFieldEnd();
        }
        if (Message != null && __isset.message) {
          field.Name = "message";
          field.Type = TType.String;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Message);
          oprot.WriteFieldEnd();
        }
        oprot.WriteFieldStop();
        oprot.WriteStructEnd();
      }
      finally
      {
        oprot.DecrementRecursionDepth();
      }
    }

    public override string ToString() {
      StringBuilder __sb = new StringBuilder("GenericError(");
      bool __first = true;
      if (Code != null && __isset.code) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Code: ");
        __sb.Append(Code);
      }
      if (Message != null && __isset.message) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Message: ");
        __sb.Append(Message);
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


}
