// Written by hand in the style of the Thrift generator: the .thrift files of the hub are not in the tree,
// so the fields are the ones that the callers in 056 and 019 (and 185's hub client) use.
using System;
using System.Collections.Generic;
using System.Text;
using Thrift;
using Thrift.Protocol;

namespace com.solradex.informative
{

  /// <summary>
  /// Kind of download. The COM caller passes the number as it is (0: the records are also decoded,
  /// 1: the record strings only); no caller names a member.
  /// </summary>
  public enum TipoDownload
  {
  }


  /// <summary>
  /// Medium of the records asked for.
  /// </summary>
  public enum TipoSupporto
  {
    CBI = 0,
  }


  /// <summary>
  /// The accounts (IBAN) of a company.
  /// </summary>
  [Serializable]
  public class Conti : TBase
  {
    private List<string> _iban;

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

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool iban;
    }

    public Conti() {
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
              if (field.Type == TType.List) {
                {
                  Iban = new List<string>();
                  TList _list37 = iprot.ReadListBegin();
                  for( int _i38 = 0; _i38 < _list37.Count; ++_i38)
                  {
                    string _elem39;
                    _elem39 = iprot.ReadString();
                    Iban.Add(_elem39);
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
        TStruct struc = new TStruct("Conti");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (Iban != null && __isset.iban) {
          field.Name = "iban";
          field.Type = TType.List;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          {
            oprot.WriteListBegin(new TList(TType.String, Iban.Count));
            foreach (string _iter40 in Iban)
            {
              oprot.WriteString(_iter40);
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
      StringBuilder __sb = new StringBuilder("Conti(");
      bool __first = true;
      if (Iban != null && __isset.iban) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Iban: ");
        __sb.Append(Iban== null ? "<null>" : Iban.ToString());
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// A company (SIA code) and the accounts to download.
  /// </summary>
  [Serializable]
  public class Azienda : TBase
  {
    private string _sia;
    private Conti _conti;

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

    public Conti Conti
    {
      get
      {
        return _conti;
      }
      set
      {
        __isset.conti = true;
        this._conti = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool sia;
      public bool conti;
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
                Sia = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.Struct) {
                Conti = new Conti();
                Conti.Read(iprot);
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
        if (Sia != null && __isset.sia) {
          field.Name = "sia";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Sia);
          oprot.WriteFieldEnd();
        }
        if (Conti != null && __isset.conti) {
          field.Name = "conti";
          field.Type = TType.Struct;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          Conti.Write(oprot);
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
      if (Sia != null && __isset.sia) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Sia: ");
        __sb.Append(Sia);
      }
      if (Conti != null && __isset.conti) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Conti: ");
        __sb.Append(Conti== null ? "<null>" : Conti.ToString());
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  [Serializable]
  public class Aziende : TBase
  {
    private List<Azienda> _azienda;

    public List<Azienda> Azienda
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
      public bool azienda;
    }

    public Aziende() {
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
              if (field.Type == TType.List) {
                {
                  Azienda = new List<Azienda>();
                  TList _list41 = iprot.ReadListBegin();
                  for( int _i42 = 0; _i42 < _list41.Count; ++_i42)
                  {
                    Azienda _elem43;
                    _elem43 = new Azienda();
                    _elem43.Read(iprot);
                    Azienda.Add(_elem43);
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
        TStruct struc = new TStruct("Aziende");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (Azienda != null && __isset.azienda) {
          field.Name = "azienda";
          field.Type = TType.List;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          {
            oprot.WriteListBegin(new TList(TType.Struct, Azienda.Count));
            foreach (Azienda _iter44 in Azienda)
            {
              _iter44.Write(oprot);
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
      StringBuilder __sb = new StringBuilder("Aziende(");
      bool __first = true;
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
  /// Period, dates as yyyyMMdd.
  /// </summary>
  [Serializable]
  public class Intervallo : TBase
  {
    private string _dataDa;
    private string _dataA;

    public string DataDa
    {
      get
      {
        return _dataDa;
      }
      set
      {
        __isset.dataDa = true;
        this._dataDa = value;
      }
    }

    public string DataA
    {
      get
      {
        return _dataA;
      }
      set
      {
        __isset.dataA = true;
        this._dataA = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool dataDa;
      public bool dataA;
    }

    public Intervallo() {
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
                DataDa = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.String) {
                DataA = iprot.ReadString();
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
        TStruct struc = new TStruct("Intervallo");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (DataDa != null && __isset.dataDa) {
          field.Name = "dataDa";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(DataDa);
          oprot.WriteFieldEnd();
        }
        if (DataA != null && __isset.dataA) {
          field.Name = "dataA";
          field.Type = TType.String;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(DataA);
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
      StringBuilder __sb = new StringBuilder("Intervallo(");
      bool __first = true;
      if (DataDa != null && __isset.dataDa) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("DataDa: ");
        __sb.Append(DataDa);
      }
      if (DataA != null && __isset.dataA) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("DataA: ");
        __sb.Append(DataA);
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// The user asking: the professional's tax code or VAT number.
  /// </summary>
  [Serializable]
  public class Utente : TBase
  {
    private string _id;

    public string Id
    {
      get
      {
        return _id;
      }
      set
      {
        __isset.id = true;
        this._id = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool id;
    }

    public Utente() {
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
                Id = iprot.ReadString();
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
        TStruct struc = new TStruct("Utente");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (Id != null && __isset.id) {
          field.Name = "id";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Id);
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
      StringBuilder __sb = new StringBuilder("Utente(");
      bool __first = true;
      if (Id != null && __isset.id) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Id: ");
        __sb.Append(Id);
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  [Serializable]
  public class DownloadRequest : TBase
  {
    private TipoDownload _tipoDownload;
    private TipoSupporto _tipoSupporto;
    private Aziende _aziende;
    private Intervallo _intervallo;
    private Utente _utente;

    public TipoDownload TipoDownload
    {
      get
      {
        return _tipoDownload;
      }
      set
      {
        __isset.tipoDownload = true;
        this._tipoDownload = value;
      }
    }

    public TipoSupporto TipoSupporto
    {
      get
      {
        return _tipoSupporto;
      }
      set
      {
        __isset.tipoSupporto = true;
        this._tipoSupporto = value;
      }
    }

    public Aziende Aziende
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

    public Intervallo Intervallo
    {
      get
      {
        return _intervallo;
      }
      set
      {
        __isset.intervallo = true;
        this._intervallo = value;
      }
    }

    public Utente Utente
    {
      get
      {
        return _utente;
      }
      set
      {
        __isset.utente = true;
        this._utente = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool tipoDownload;
      public bool tipoSupporto;
      public bool aziende;
      public bool intervallo;
      public bool utente;
    }

    public DownloadRequest() {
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
              if (field.Type == TType.I32) {
                TipoDownload = (TipoDownload)iprot.ReadI32();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.I32) {
                TipoSupporto = (TipoSupporto)iprot.ReadI32();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 3:
              if (field.Type == TType.Struct) {
                Aziende = new Aziende();
                Aziende.Read(iprot);
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 4:
              if (field.Type == TType.Struct) {
                Intervallo = new Intervallo();
                Intervallo.Read(iprot);
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 5:
              if (field.Type == TType.Struct) {
                Utente = new Utente();
                Utente.Read(iprot);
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
        TStruct struc = new TStruct("DownloadRequest");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (__isset.tipoDownload) {
          field.Name = "tipoDownload";
          field.Type = TType.I32;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteI32((int)TipoDownload);
          oprot.WriteFieldEnd();
        }
        if (__isset.tipoSupporto) {
          field.Name = "tipoSupporto";
          field.Type = TType.I32;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          oprot.WriteI32((int)TipoSupporto);
          oprot.WriteFieldEnd();
        }
        if (Aziende != null && __isset.aziende) {
          field.Name = "aziende";
          field.Type = TType.Struct;
          field.ID = 3;
          oprot.WriteFieldBegin(field);
          Aziende.Write(oprot);
          oprot.WriteFieldEnd();
        }
        if (Intervallo != null && __isset.intervallo) {
          field.Name = "intervallo";
          field.Type = TType.Struct;
          field.ID = 4;
          oprot.WriteFieldBegin(field);
          Intervallo.Write(oprot);
          oprot.WriteFieldEnd();
        }
        if (Utente != null && __isset.utente) {
          field.Name = "utente";
          field.Type = TType.Struct;
          field.ID = 5;
          oprot.WriteFieldBegin(field);
          Utente.Write(oprot);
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
      StringBuilder __sb = new StringBuilder("DownloadRequest(");
      bool __first = true;
      if (__isset.tipoDownload) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("TipoDownload: ");
        __sb.Append(TipoDownload);
      }
      if (__isset.tipoSupporto) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("TipoSupporto: ");
        __sb.Append(TipoSupporto);
      }
      if (Aziende != null && __isset.aziende) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Aziende: ");
        __sb.Append(Aziende== null ? "<null>" : Aziende.ToString());
      }
      if (Intervallo != null && __isset.intervallo) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Intervallo: ");
        __sb.Append(Intervallo== null ? "<null>" : Intervallo.ToString());
      }
      if (Utente != null && __isset.utente) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Utente: ");
        __sb.Append(Utente== null ? "<null>" : Utente.ToString());
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// The fields of a movement read out of its record.
  /// </summary>
  [Serializable]
  public class Decoded : TBase
  {
    private string _ragioneSociale;
    private string _pIVAoCF;
    private string _iban;
    private string _descrizioneMovimento;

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

    public string PIVAoCF
    {
      get
      {
        return _pIVAoCF;
      }
      set
      {
        __isset.pIVAoCF = true;
        this._pIVAoCF = value;
      }
    }

    public string Iban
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

    public string DescrizioneMovimento
    {
      get
      {
        return _descrizioneMovimento;
      }
      set
      {
        __isset.descrizioneMovimento = true;
        this._descrizioneMovimento = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool ragioneSociale;
      public bool pIVAoCF;
      public bool iban;
      public bool descrizioneMovimento;
    }

    public Decoded() {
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
                RagioneSociale = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.String) {
                PIVAoCF = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 3:
              if (field.Type == TType.String) {
                Iban = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 4:
              if (field.Type == TType.String) {
                DescrizioneMovimento = iprot.ReadString();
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
        TStruct struc = new TStruct("Decoded");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (RagioneSociale != null && __isset.ragioneSociale) {
          field.Name = "ragioneSociale";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(RagioneSociale);
          oprot.WriteFieldEnd();
        }
        if (PIVAoCF != null && __isset.pIVAoCF) {
          field.Name = "pIVAoCF";
          field.Type = TType.String;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(PIVAoCF);
          oprot.WriteFieldEnd();
        }
        if (Iban != null && __isset.iban) {
          field.Name = "iban";
          field.Type = TType.String;
          field.ID = 3;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Iban);
          oprot.WriteFieldEnd();
        }
        if (DescrizioneMovimento != null && __isset.descrizioneMovimento) {
          field.Name = "descrizioneMovimento";
          field.Type = TType.String;
          field.ID = 4;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(DescrizioneMovimento);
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
      StringBuilder __sb = new StringBuilder("Decoded(");
      bool __first = true;
      if (RagioneSociale != null && __isset.ragioneSociale) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("RagioneSociale: ");
        __sb.Append(RagioneSociale);
      }
      if (PIVAoCF != null && __isset.pIVAoCF) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("PIVAoCF: ");
        __sb.Append(PIVAoCF);
      }
      if (Iban != null && __isset.iban) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Iban: ");
        __sb.Append(Iban);
      }
      if (DescrizioneMovimento != null && __isset.descrizioneMovimento) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("DescrizioneMovimento: ");
        __sb.Append(DescrizioneMovimento);
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// One movement; Record_ holds the raw record in Base64.
  /// </summary>
  [Serializable]
  public class Record : TBase
  {
    private string _id;
    private string _idContesto;
    private string _progressivo;
    private string _tipo;
    private string _data;
    private string _record;
    private Decoded _decoded;

    public string Id
    {
      get
      {
        return _id;
      }
      set
      {
        __isset.id = true;
        this._id = value;
      }
    }

    public string IdContesto
    {
      get
      {
        return _idContesto;
      }
      set
      {
        __isset.idContesto = true;
        this._idContesto = value;
      }
    }

    public string Progressivo
    {
      get
      {
        return _progressivo;
      }
      set
      {
        __isset.progressivo = true;
        this._progressivo = value;
      }
    }

    public string Tipo
    {
      get
      {
        return _tipo;
      }
      set
      {
        __isset.tipo = true;
        this._tipo = value;
      }
    }

    public string Data
    {
      get
      {
        return _data;
      }
      set
      {
        __isset.data = true;
        this._data = value;
      }
    }

    public string Record_
    {
      get
      {
        return _record;
      }
      set
      {
        __isset.record = true;
        this._record = value;
      }
    }

    public Decoded Decoded
    {
      get
      {
        return _decoded;
      }
      set
      {
        __isset.decoded = true;
        this._decoded = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool id;
      public bool idContesto;
      public bool progressivo;
      public bool tipo;
      public bool data;
      public bool record;
      public bool decoded;
    }

    public Record() {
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
                Id = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.String) {
                IdContesto = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 3:
              if (field.Type == TType.String) {
                Progressivo = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 4:
              if (field.Type == TType.String) {
                Tipo = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 5:
              if (field.Type == TType.String) {
                Data = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 6:
              if (field.Type == TType.String) {
                Record_ = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 7:
              if (field.Type == TType.Struct) {
                Decoded = new Decoded();
                Decoded.Read(iprot);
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
        TStruct struc = new TStruct("Record");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (Id != null && __isset.id) {
          field.Name = "id";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Id);
          oprot.WriteFieldEnd();
        }
        if (IdContesto != null && __isset.idContesto) {
          field.Name = "idContesto";
          field.Type = TType.String;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(IdContesto);
          oprot.WriteFieldEnd();
        }
        if (Progressivo != null && __isset.progressivo) {
          field.Name = "progressivo";
          field.Type = TType.String;
          field.ID = 3;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Progressivo);
          oprot.WriteFieldEnd();
        }
        if (Tipo != null && __isset.tipo) {
          field.Name = "tipo";
          field.Type = TType.String;
          field.ID = 4;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Tipo);
          oprot.WriteFieldEnd();
        }
        if (Data != null && __isset.data) {
          field.Name = "data";
          field.Type = TType.String;
          field.ID = 5;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Data);
          oprot.WriteFieldEnd();
        }
        if (Record_ != null && __isset.record) {
          field.Name = "record";
          field.Type = TType.String;
          field.ID = 6;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Record_);
          oprot.WriteFieldEnd();
        }
        if (Decoded != null && __isset.decoded) {
          field.Name = "decoded";
          field.Type = TType.Struct;
          field.ID = 7;
          oprot.WriteFieldBegin(field);
          Decoded.Write(oprot);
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
      StringBuilder __sb = new StringBuilder("Record(");
      bool __first = true;
      if (Id != null && __isset.id) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Id: ");
        __sb.Append(Id);
      }
      if (IdContesto != null && __isset.idContesto) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("IdContesto: ");
        __sb.Append(IdContesto);
      }
      if (Progressivo != null && __isset.progressivo) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Progressivo: ");
        __sb.Append(Progressivo);
      }
      if (Tipo != null && __isset.tipo) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Tipo: ");
        __sb.Append(Tipo);
      }
      if (Data != null && __isset.data) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Data: ");
        __sb.Append(Data);
      }
      if (Record_ != null && __isset.record) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Record_: ");
        __sb.Append(Record_);
      }
      if (Decoded != null && __isset.decoded) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Decoded: ");
        __sb.Append(Decoded== null ? "<null>" : Decoded.ToString());
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  [Serializable]
  public class Records : TBase
  {
    private List<Record> _record;

    public List<Record> Record
    {
      get
      {
        return _record;
      }
      set
      {
        __isset.record = true;
        this._record = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool record;
    }

    public Records() {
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
              if (field.Type == TType.List) {
                {
                  Record = new List<Record>();
                  TList _list45 = iprot.ReadListBegin();
                  for( int _i46 = 0; _i46 < _list45.Count; ++_i46)
                  {
                    Record _elem47;
                    _elem47 = new Record();
                    _elem47.Read(iprot);
                    Record.Add(_elem47);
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
        TStruct struc = new TStruct("Records");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (Record != null && __isset.record) {
          field.Name = "record";
          field.Type = TType.List;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          {
            oprot.WriteListBegin(new TList(TType.Struct, Record.Count));
            foreach (Record _iter48 in Record)
            {
              _iter48.Write(oprot);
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
      StringBuilder __sb = new StringBuilder("Records(");
      bool __first = true;
      if (Record != null && __isset.record) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Record: ");
        __sb.Append(Record== null ? "<null>" : Record.ToString());
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// The records of an extraction in CBI form.
  /// </summary>
  [Serializable]
  public class Cbi : TBase
  {
    private Records _records;

    public Records Records
    {
      get
      {
        return _records;
      }
      set
      {
        __isset.records = true;
        this._records = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool records;
    }

    public Cbi() {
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
              if (field.Type == TType.Struct) {
                Records = new Records();
                Records.Read(iprot);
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
        TStruct struc = new TStruct("Cbi");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (Records != null && __isset.records) {
          field.Name = "records";
          field.Type = TType.Struct;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          Records.Write(oprot);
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
      StringBuilder __sb = new StringBuilder("Cbi(");
      bool __first = true;
      if (Records != null && __isset.records) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Records: ");
        __sb.Append(Records== null ? "<null>" : Records.ToString());
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  [Serializable]
  public class Estrazione : TBase
  {
    private Cbi _cbi;

    public Cbi Cbi
    {
      get
      {
        return _cbi;
      }
      set
      {
        __isset.cbi = true;
        this._cbi = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool cbi;
    }

    public Estrazione() {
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
              if (field.Type == TType.Struct) {
                Cbi = new Cbi();
                Cbi.Read(iprot);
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
        TStruct struc = new TStruct("Estrazione");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (Cbi != null && __isset.cbi) {
          field.Name = "cbi";
          field.Type = TType.Struct;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          Cbi.Write(oprot);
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
      StringBuilder __sb = new StringBuilder("Estrazione(");
      bool __first = true;
      if (Cbi != null && __isset.cbi) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Cbi: ");
        __sb.Append(Cbi== null ? "<null>" : Cbi.ToString());
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  [Serializable]
  public class Estrazioni : TBase
  {
    private List<Estrazione> _estrazione;

    public List<Estrazione> Estrazione
    {
      get
      {
        return _estrazione;
      }
      set
      {
        __isset.estrazione = true;
        this._estrazione = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool estrazione;
    }

    public Estrazioni() {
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
              if (field.Type == TType.List) {
                {
                  Estrazione = new List<Estrazione>();
                  TList _list49 = iprot.ReadListBegin();
                  for( int _i50 = 0; _i50 < _list49.Count; ++_i50)
                  {
                    Estrazione _elem51;
                    _elem51 = new Estrazione();
                    _elem51.Read(iprot);
                    Estrazione.Add(_elem51);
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
        TStruct struc = new TStruct("Estrazioni");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (Estrazione != null && __isset.estrazione) {
          field.Name = "estrazione";
          field.Type = TType.List;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          {
            oprot.WriteListBegin(new TList(TType.Struct, Estrazione.Count));
            foreach (Estrazione _iter52 in Estrazione)
            {
              _iter52.Write(oprot);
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
      StringBuilder __sb = new StringBuilder("Estrazioni(");
      bool __first = true;
      if (Estrazione != null && __isset.estrazione) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Estrazione: ");
        __sb.Append(Estrazione== null ? "<null>" : Estrazione.ToString());
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// The extracted movements and the extraction id to acknowledge later.
  /// </summary>
  [Serializable]
  public class DownloadResponse : TBase
  {
    private string _idEstrazione;
    private Estrazioni _estrazioni;

    public string IdEstrazione
    {
      get
      {
        return _idEstrazione;
      }
      set
      {
        __isset.idEstrazione = true;
        this._idEstrazione = value;
      }
    }

    public Estrazioni Estrazioni
    {
      get
      {
        return _estrazioni;
      }
      set
      {
        __isset.estrazioni = true;
        this._estrazioni = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool idEstrazione;
      public bool estrazioni;
    }

    public DownloadResponse() {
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
                IdEstrazione = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.Struct) {
                Estrazioni = new Estrazioni();
                Estrazioni.Read(iprot);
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
        TStruct struc = new TStruct("DownloadResponse");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (IdEstrazione != null && __isset.idEstrazione) {
          field.Name = "idEstrazione";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(IdEstrazione);
          oprot.WriteFieldEnd();
        }
        if (Estrazioni != null && __isset.estrazioni) {
          field.Name = "estrazioni";
          field.Type = TType.Struct;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          Estrazioni.Write(oprot);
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
      StringBuilder __sb = new StringBuilder("DownloadResponse(");
      bool __first = true;
      if (IdEstrazione != null && __isset.idEstrazione) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("IdEstrazione: ");
        __sb.Append(IdEstrazione);
      }
      if (Estrazioni != null && __isset.estrazioni) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Estrazioni: ");
        __sb.Append(Estrazioni== null ? "<null>" : Estrazioni.ToString());
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// Any failure of the information service.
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


  /// <summary>
  /// Download of bank movements from the hub.
  /// </summary>
  public partial class Informative {
    public interface Iface {
      DownloadResponse download(com.solradex.auth.thrift.SecurityToken securityToken, DownloadRequest request);

    }


    public class Client : IDisposable, Iface {
      public Client(TProtocol prot) : this(prot, prot)
      {
      }

      public Client(TProtocol iprot, TProtocol oprot)
      {
        iprot_ = iprot;
        oprot_ = oprot;
      }

      protected TProtocol iprot_;
      protected TProtocol oprot_;
      protected int seqid_;

      public TProtocol InputProtocol
      {
        get { return iprot_; }
      }
      public TProtocol OutputProtocol
      {
        get { return oprot_; }
      }


      #region " IDisposable Support "
      private bool _IsDisposed;

      // IDisposable
      public void Dispose()
      {
        Dispose(true);
      }


      protected virtual void Dispose(bool disposing)
      {
        if (!_IsDisposed)
        {
          if (disposing)
          {
            if (iprot_ != null)
            {
              ((IDisposable)iprot_).Dispose();
            }
            if (oprot_ != null)
            {
              ((IDisposable)oprot_).Dispose();
            }
          }
        }
        _IsDisposed = true;
      }
      #endregion


      public DownloadResponse download(com.solradex.auth.thrift.SecurityToken securityToken, DownloadRequest request)
      {
        send_download(securityToken, request);
        return recv_download();
      }

      public void send_download(com.solradex.auth.thrift.SecurityToken securityToken, DownloadRequest request)
      {
        oprot_.WriteMessageBegin(new TMessage("download", TMessageType.Call, seqid_));
        download_args args = new download_args();
        args.SecurityToken = securityToken;
        args.Request = request;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      public DownloadResponse recv_download()
      {
        TMessage msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          TApplicationException x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        download_result result = new download_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "download failed: unknown result");
      }

    }

    [Serializable]
    public class download_args : TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private DownloadRequest _request;

      public com.solradex.auth.thrift.SecurityToken SecurityToken
      {
        get
        {
          return _securityToken;
        }
        set
        {
          __isset.securityToken = true;
          this._securityToken = value;
        }
      }

      public DownloadRequest Request
      {
        get
        {
          return _request;
        }
        set
        {
          __isset.request = true;
          this._request = value;
        }
      }

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool request;
      }

      public download_args() {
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
                if (field.Type == TType.Struct) {
                  SecurityToken = new com.solradex.auth.thrift.SecurityToken();
                  SecurityToken.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == TType.Struct) {
                  Request = new DownloadRequest();
                  Request.Read(iprot);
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
          TStruct struc = new TStruct("download_args");
          oprot.WriteStructBegin(struc);
          TField field = new TField();
          if (SecurityToken != null && __isset.securityToken) {
            field.Name = "securityToken";
            field.Type = TType.Struct;
            field.ID = 1;
            oprot.WriteFieldBegin(field);
            SecurityToken.Write(oprot);
            oprot.WriteFieldEnd();
          }
          if (Request != null && __isset.request) {
            field.Name = "request";
            field.Type = TType.Struct;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            Request.Write(oprot);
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
        StringBuilder __sb = new StringBuilder("download_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        if (Request != null && __isset.request) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Request: ");
          __sb.Append(Request== null ? "<null>" : Request.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public class download_result : TBase
    {
      private DownloadResponse _success;
      private GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      public DownloadResponse Success
      {
        get
        {
          return _success;
        }
        set
        {
          __isset.success = true;
          this._success = value;
        }
      }

      public GenericError GenericError
      {
        get
        {
          return _genericError;
        }
        set
        {
          __isset.genericError = true;
          this._genericError = value;
        }
      }

      public com.solradex.auth.thrift.AuthenticationException AuthException
      {
        get
        {
          return _authException;
        }
        set
        {
          __isset.authException = true;
          this._authException = value;
        }
      }

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool success;
        public bool genericError;
        public bool authException;
      }

      public download_result() {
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
              case 0:
                if (field.Type == TType.Struct) {
                  Success = new DownloadResponse();
                  Success.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == TType.Struct) {
                  GenericError = new GenericError();
                  GenericError.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == TType.Struct) {
                  AuthException = new com.solradex.auth.thrift.AuthenticationException();
                  AuthException.Read(iprot);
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
          TStruct struc = new TStruct("download_result");
          oprot.WriteStructBegin(struc);
          TField field = new TField();
          if (this.__isset.success) {
            if (Success != null) {
              field.Name = "Success";
              field.Type = TType.Struct;
              field.ID = 0;
              oprot.WriteFieldBegin(field);
              Success.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.genericError) {
            if (GenericError != null) {
              field.Name = "GenericError";
              field.Type = TType.Struct;
              field.ID = 1;
              oprot.WriteFieldBegin(field);
              GenericError.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = TType.Struct;
              field.ID = 2;
              oprot.WriteFieldBegin(field);
              AuthException.Write(oprot);
              oprot.WriteFieldEnd();
            }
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
        StringBuilder __sb = new StringBuilder("download_result(");
        bool __first = true;
        if (Success != null && __isset.success) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Success: ");
          __sb.Append(Success== null ? "<null>" : Success.ToString());
        }
        if (GenericError != null && __isset.genericError) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("GenericError: ");
          __sb.Append(GenericError== null ? "<null>" : GenericError.ToString());
        }
        if (AuthException != null && __isset.authException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("AuthException: ");
          __sb.Append(AuthException== null ? "<null>" : AuthException.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


  }
}
