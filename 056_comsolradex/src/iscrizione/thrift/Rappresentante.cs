/*
 * Represents one record of 21 optional text fields as an Apache Thrift struct, readable from and
 * writable to any Thrift protocol. Each field has a private backing string, a public property, and
 * a matching flag in the nested Isset struct; every setter raises that flag, and Read fills values
 * only through those setters. Write and ToString both emit a field only when its value is non-null
 * and its flag is raised, so the flags decide what goes on the wire. Wire field IDs 1 to 21 follow
 * the declaration order, and Read and Write must keep the same ID-to-property mapping for a round
 * trip to preserve data.
 */
using System;
using System.Text;
using Thrift.Protocol;

namespace com.solradex.iscrizione.thrift
{

  /// <summary>
  /// Serializable lets .NET runtime serialization copy the instance fields, including the __isset
  /// flags, because the nested Isset struct carries the same attribute; TBase is the Thrift
  /// contract whose Read and Write methods are implemented below.
  /// </summary>
  [Serializable]
  public class Rappresentante : TBase
  {
    /// <summary>
    /// All backing fields start as null and are only changed through the property setters below (or
    /// directly inside this class); a null value with its flag still false means the field was
    /// never set or read.
    /// </summary>
    private string _nome;
    private string _cognome;
    private string _sesso;
    private string _residenzaVia;
    private string _residenzaNumeroCivico;
    private string _residenzaComune;
    private string _residenzaProvincia;
    private string _residenzaCap;
    private string _residenzaStato;
    private string _nascitaData;
    private string _nascitaComune;
    private string _nascitaProvincia;
    private string _nascitaStato;
    private string _documentoTipo;
    private string _documentoCodice;
    private string _documentoData;
    private string _documentoEnte;
    private string _documentoComune;
    private string _documentoProvincia;
    private string _documentoStato;
    private string _codiceFiscale;

    /// <summary>
    /// Every property follows one pattern: the getter returns the backing field, and the setter
    /// stores the value and raises the matching Isset flag, even when the value assigned is null.
    /// </summary>
    public string Nome
    {
      get
      {
        return _nome;
      }
      set
      {
        // The flag is raised before the store; assigning null still marks the field as set, but
        // Write and ToString also test for null, so such a field is left out anyway.
        __isset.nome = true;
        this._nome = value;
      }
    }

    public string Cognome
    {
      get
      {
        return _cognome;
      }
      set
      {
        __isset.cognome = true;
        this._cognome = value;
      }
    }

    public string Sesso
    {
      get
      {
        return _sesso;
      }
      set
      {
        __isset.sesso = true;
        this._sesso = value;
      }
    }

    public string ResidenzaVia
    {
      get
      {
        return _residenzaVia;
      }
      set
      {
        __isset.residenzaVia = true;
        this._residenzaVia = value;
      }
    }

    public string ResidenzaNumeroCivico
    {
      get
      {
        return _residenzaNumeroCivico;
      }
      set
      {
        __isset.residenzaNumeroCivico = true;
        this._residenzaNumeroCivico = value;
      }
    }

    public string ResidenzaComune
    {
      get
      {
        return _residenzaComune;
      }
      set
      {
        __isset.residenzaComune = true;
        this._residenzaComune = value;
      }
    }

    public string ResidenzaProvincia
    {
      get
      {
        return _residenzaProvincia;
      }
      set
      {
        __isset.residenzaProvincia = true;
        this._residenzaProvincia = value;
      }
    }

    public string ResidenzaCap
    {
      get
      {
        return _residenzaCap;
      }
      set
      {
        __isset.residenzaCap = true;
        this._residenzaCap = value;
      }
    }

    public string ResidenzaStato
    {
      get
      {
        return _residenzaStato;
      }
      set
      {
        __isset.residenzaStato = true;
        this._residenzaStato = value;
      }
    }

    public string NascitaData
    {
      get
      {
        return _nascitaData;
      }
      set
      {
        __isset.nascitaData = true;
        this._nascitaData = value;
      }
    }

    public string NascitaComune
    {
      get
      {
        return _nascitaComune;
      }
      set
      {
        __isset.nascitaComune = true;
        this._nascitaComune = value;
      }
    }

    public string NascitaProvincia
    {
      get
      {
        return _nascitaProvincia;
      }
      set
      {
        __isset.nascitaProvincia = true;
        this._nascitaProvincia = value;
      }
    }

    public string NascitaStato
    {
      get
      {
        return _nascitaStato;
      }
      set
      {
        __isset.nascitaStato = true;
        this._nascitaStato = value;
      }
    }

    public string DocumentoTipo
    {
      get
      {
        return _documentoTipo;
      }
      set
      {
        __isset.documentoTipo = true;
        this._documentoTipo = value;
      }
    }

    public string DocumentoCodice
    {
      get
      {
        return _documentoCodice;
      }
      set
      {
        __isset.documentoCodice = true;
        this._documentoCodice = value;
      }
    }

    public string DocumentoData
    {
      get
      {
        return _documentoData;
      }
      set
      {
        __isset.documentoData = true;
        this._documentoData = value;
      }
    }

    public string DocumentoEnte
    {
      get
      {
        return _documentoEnte;
      }
      set
      {
        __isset.documentoEnte = true;
        this._documentoEnte = value;
      }
    }

    public string DocumentoComune
    {
      get
      {
        return _documentoComune;
      }
      set
      {
        __isset.documentoComune = true;
        this._documentoComune = value;
      }
    }

    public string DocumentoProvincia
    {
      get
      {
        return _documentoProvincia;
      }
      set
      {
        __isset.documentoProvincia = true;
        this._documentoProvincia = value;
      }
    }

    public string DocumentoStato
    {
      get
      {
        return _documentoStato;
      }
      set
      {
        __isset.documentoStato = true;
        this._documentoStato = value;
      }
    }

    public string CodiceFiscale
    {
      get
      {
        return _codiceFiscale;
      }
      set
      {
        __isset.codiceFiscale = true;
        this._codiceFiscale = value;
      }
    }


    /// <summary>
    /// Public and mutable, so callers can clear a flag directly, for example setting __isset.nome
    /// to false, which makes Write and ToString omit Nome even while the string stays non-null.
    /// </summary>
    public Isset __isset;
    /// <summary>
    /// One boolean per property, same names in lower camel case; default struct construction leaves
    /// them all false, matching a freshly built object with no fields present.
    /// </summary>
    [Serializable]
    public struct Isset {
      public bool nome;
      public bool cognome;
      public bool sesso;
      public bool residenzaVia;
      public bool residenzaNumeroCivico;
      public bool residenzaComune;
      public bool residenzaProvincia;
      public bool residenzaCap;
      public bool residenzaStato;
      public bool nascitaData;
      public bool nascitaComune;
      public bool nascitaProvincia;
      public bool nascitaStato;
      public bool documentoTipo;
      public bool documentoCodice;
      public bool documentoData;
      public bool documentoEnte;
      public bool documentoComune;
      public bool documentoProvincia;
      public bool documentoStato;
      public bool codiceFiscale;
    }

    /// <summary>
    /// Leaves every string null and every flag false, so writing a fresh instance produces only an
    /// empty struct followed by the stop marker.
    /// </summary>
    public Rappresentante() {
    }

    /// <summary>
    /// Reads one struct from the protocol, setting each recognised field through its property so
    /// its Isset flag is raised; fields absent from the stream keep their current value and flag,
    /// and a repeated field ID simply overwrites the earlier value.
    /// </summary>
    public void Read (TProtocol iprot)
    {
      // Paired with the decrement in the finally block, so the protocol's depth counter is
      // restored even when reading throws partway through.
      iprot.IncrementRecursionDepth();
      try
      {
        TField field;
        // The struct header must be consumed before the field loop, and the matching ReadStructEnd
        // closes it once the stop marker is seen.
        iprot.ReadStructBegin();
        // Fields may arrive in any order; the loop runs until the protocol reports a Stop field
        // rather than counting fields.
        while (true)
        {
          field = iprot.ReadFieldBegin();
          // Stop ends the struct; no ReadFieldEnd is called for it, which is why the break comes
          // before the ReadFieldEnd below.
          if (field.Type == TType.Stop) { 
            break;
          }
          // Dispatch is by numeric ID only, not by field name, so the IDs here must stay aligned
          // with the ones written in Write.
          switch (field.ID)
          {
            case 1:
              // A field with the right ID but a type other than String is not read as text; it is
              // skipped, and the property and its flag stay as they were.
              if (field.Type == TType.String) {
                // Going through the property rather than the backing field is what raises
                // __isset.nome; the other cases rely on the same path.
                Nome = iprot.ReadString();
              } else { 
                // Skip consumes the mismatched value whatever its type, keeping the stream
                // positioned at the next field header.
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 2:
              if (field.Type == TType.String) {
                Cognome = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 3:
              if (field.Type == TType.String) {
                Sesso = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 4:
              if (field.Type == TType.String) {
                ResidenzaVia = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 5:
              if (field.Type == TType.String) {
                ResidenzaNumeroCivico = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 6:
              if (field.Type == TType.String) {
                ResidenzaComune = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 7:
              if (field.Type == TType.String) {
                ResidenzaProvincia = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 8:
              if (field.Type == TType.String) {
                ResidenzaCap = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 9:
              if (field.Type == TType.String) {
                ResidenzaStato = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 10:
              if (field.Type == TType.String) {
                NascitaData = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 11:
              if (field.Type == TType.String) {
                NascitaComune = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 12:
              if (field.Type == TType.String) {
                NascitaProvincia = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 13:
              if (field.Type == TType.String) {
                NascitaStato = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 14:
              if (field.Type == TType.String) {
                DocumentoTipo = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 15:
              if (field.Type == TType.String) {
                DocumentoCodice = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 16:
              if (field.Type == TType.String) {
                DocumentoData = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 17:
              if (field.Type == TType.String) {
                DocumentoEnte = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 18:
              if (field.Type == TType.String) {
                DocumentoComune = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 19:
              if (field.Type == TType.String) {
                DocumentoProvincia = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 20:
              if (field.Type == TType.String) {
                DocumentoStato = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            case 21:
              if (field.Type == TType.String) {
                CodiceFiscale = iprot.ReadString();
              } else { 
                TProtocolUtil.Skip(iprot, field.Type);
              }
              break;
            // Unknown IDs, such as 22 or higher, are skipped rather than rejected, so data from a
            // peer with extra fields still reads.
            default:
              TProtocolUtil.Skip(iprot, field.Type);
              break;
          }
          // Called once per non-stop field, after either reading or skipping its value, to close
          // the field header opened at the top of the loop.
          iprot.ReadFieldEnd();
        }
        iprot.ReadStructEnd();
      }
      finally
      {
        // Runs whether the loop finished or threw, keeping increments and decrements balanced.
        iprot.DecrementRecursionDepth();
      }
    }

    /// <summary>
    /// Writes the struct header, then each present field in ascending ID order 1 to 21, then the
    /// stop marker and struct end; a field is present only when its string is non-null and its flag
    /// is set.
    /// </summary>
    public void Write(TProtocol oprot) {
      // Balanced by the decrement in the finally block so the counter is restored if any write
      // throws.
      oprot.IncrementRecursionDepth();
      try
      {
        // The struct name passed here is the Thrift struct name; the field names below use lower
        // camel case, unlike the property names printed by ToString.
        TStruct struc = new TStruct("Rappresentante");
        oprot.WriteStructBegin(struc);
        // A single TField is reused for every field; each block assigns Name, Type and ID before
        // WriteFieldBegin, so no value from an earlier field carries over.
        TField field = new TField();
        // Both checks are needed: the flag alone would let a null string reach WriteString, and
        // the null test alone would emit fields that were cleared through __isset.
        if (Nome != null && __isset.nome) {
          field.Name = "nome";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Nome);
          oprot.WriteFieldEnd();
        }
        if (Cognome != null && __isset.cognome) {
          field.Name = "cognome";
          field.Type = TType.String;
          field.ID = 2;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Cognome);
          oprot.WriteFieldEnd();
        }
        if (Sesso != null && __isset.sesso) {
          field.Name = "sesso";
          field.Type = TType.String;
          field.ID = 3;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Sesso);
          oprot.WriteFieldEnd();
        }
        if (ResidenzaVia != null && __isset.residenzaVia) {
          field.Name = "residenzaVia";
          field.Type = TType.String;
          field.ID = 4;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(ResidenzaVia);
          oprot.WriteFieldEnd();
        }
        if (ResidenzaNumeroCivico != null && __isset.residenzaNumeroCivico) {
          field.Name = "residenzaNumeroCivico";
          field.Type = TType.String;
          field.ID = 5;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(ResidenzaNumeroCivico);
          oprot.WriteFieldEnd();
        }
        if (ResidenzaComune != null && __isset.residenzaComune) {
          field.Name = "residenzaComune";
          field.Type = TType.String;
          field.ID = 6;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(ResidenzaComune);
          oprot.WriteFieldEnd();
        }
        if (ResidenzaProvincia != null && __isset.residenzaProvincia) {
          field.Name = "residenzaProvincia";
          field.Type = TType.String;
          field.ID = 7;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(ResidenzaProvincia);
          oprot.WriteFieldEnd();
        }
        if (ResidenzaCap != null && __isset.residenzaCap) {
          field.Name = "residenzaCap";
          field.Type = TType.String;
          field.ID = 8;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(ResidenzaCap);
          oprot.WriteFieldEnd();
        }
        if (ResidenzaStato != null && __isset.residenzaStato) {
          field.Name = "residenzaStato";
          field.Type = TType.String;
          field.ID = 9;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(ResidenzaStato);
          oprot.WriteFieldEnd();
        }
        if (NascitaData != null && __isset.nascitaData) {
          field.Name = "nascitaData";
          field.Type = TType.String;
          field.ID = 10;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(NascitaData);
          oprot.WriteFieldEnd();
        }
        if (NascitaComune != null && __isset.nascitaComune) {
          field.Name = "nascitaComune";
          field.Type = TType.String;
          field.ID = 11;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(NascitaComune);
          oprot.WriteFieldEnd();
        }
        if (NascitaProvincia != null && __isset.nascitaProvincia) {
          field.Name = "nascitaProvincia";
          field.Type = TType.String;
          field.ID = 12;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(NascitaProvincia);
          oprot.WriteFieldEnd();
        }
        if (NascitaStato != null && __isset.nascitaStato) {
          field.Name = "nascitaStato";
          field.Type = TType.String;
          field.ID = 13;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(NascitaStato);
          oprot.WriteFieldEnd();
        }
        if (DocumentoTipo != null && __isset.documentoTipo) {
          field.Name = "documentoTipo";
          field.Type = TType.String;
          field.ID = 14;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(DocumentoTipo);
          oprot.WriteFieldEnd();
        }
        if (DocumentoCodice != null && __isset.documentoCodice) {
          field.Name = "documentoCodice";
          field.Type = TType.String;
          field.ID = 15;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(DocumentoCodice);
          oprot.WriteFieldEnd();
        }
        if (DocumentoData != null && __isset.documentoData) {
          field.Name = "documentoData";
          field.Type = TType.String;
          field.ID = 16;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(DocumentoData);
          oprot.WriteFieldEnd();
        }
        if (DocumentoEnte != null && __isset.documentoEnte) {
          field.Name = "documentoEnte";
          field.Type = TType.String;
          field.ID = 17;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(DocumentoEnte);
          oprot.WriteFieldEnd();
        }
        if (DocumentoComune != null && __isset.documentoComune) {
          field.Name = "documentoComune";
          field.Type = TType.String;
          field.ID = 18;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(DocumentoComune);
          oprot.WriteFieldEnd();
        }
        if (DocumentoProvincia != null && __isset.documentoProvincia) {
          field.Name = "documentoProvincia";
          field.Type = TType.String;
          field.ID = 19;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(DocumentoProvincia);
          oprot.WriteFieldEnd();
        }
        if (DocumentoStato != null && __isset.documentoStato) {
          field.Name = "documentoStato";
          field.Type = TType.String;
          field.ID = 20;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(DocumentoStato);
          oprot.WriteFieldEnd();
        }
        if (CodiceFiscale != null && __isset.codiceFiscale) {
          field.Name = "codiceFiscale";
          field.Type = TType.String;
          field.ID = 21;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(CodiceFiscale);
          oprot.WriteFieldEnd();
        }
        // The stop marker is what lets Read's loop terminate; it is written even when no fields
        // were emitted.
        oprot.WriteFieldStop();
        oprot.WriteStructEnd();
      }
      finally
      {
        // Runs after WriteStructEnd or after an exception, keeping the depth counter balanced.
        oprot.DecrementRecursionDepth();
      }
    }

    /// <summary>
    /// Builds a readable listing of the present fields using property names, applying the same
    /// non-null and flag test as Write; values are appended raw, without quotes or escaping.
    /// </summary>
    public override string ToString() {
      StringBuilder __sb = new StringBuilder("Rappresentante(");
      // Tracks whether any field has been appended yet, so the separator goes only between
      // entries; for example, with only Nome = "A" and Cognome = "B" set, the result is
      // "Rappresentante(Nome: A, Cognome: B)".
      bool __first = true;
      if (Nome != null && __isset.nome) {
        // Skipped for the first present field, whichever one it is, because __first is still true
        // then; every later present field gets a leading comma and space.
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Nome: ");
        __sb.Append(Nome);
      }
      if (Cognome != null && __isset.cognome) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Cognome: ");
        __sb.Append(Cognome);
      }
      if (Sesso != null && __isset.sesso) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Sesso: ");
        __sb.Append(Sesso);
      }
      if (ResidenzaVia != null && __isset.residenzaVia) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("ResidenzaVia: ");
        __sb.Append(ResidenzaVia);
      }
      if (ResidenzaNumeroCivico != null && __isset.residenzaNumeroCivico) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("ResidenzaNumeroCivico: ");
        __sb.Append(ResidenzaNumeroCivico);
      }
      if (ResidenzaComune != null && __isset.residenzaComune) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("ResidenzaComune: ");
        __sb.Append(ResidenzaComune);
      }
      if (ResidenzaProvincia != null && __isset.residenzaProvincia) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("ResidenzaProvincia: ");
        __sb.Append(ResidenzaProvincia);
      }
      if (ResidenzaCap != null && __isset.residenzaCap) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("ResidenzaCap: ");
        __sb.Append(ResidenzaCap);
      }
      if (ResidenzaStato != null && __isset.residenzaStato) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("ResidenzaStato: ");
        __sb.Append(ResidenzaStato);
      }
      if (NascitaData != null && __isset.nascitaData) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("NascitaData: ");
        __sb.Append(NascitaData);
      }
      if (NascitaComune != null && __isset.nascitaComune) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("NascitaComune: ");
        __sb.Append(NascitaComune);
      }
      if (NascitaProvincia != null && __isset.nascitaProvincia) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("NascitaProvincia: ");
        __sb.Append(NascitaProvincia);
      }
      if (NascitaStato != null && __isset.nascitaStato) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("NascitaStato: ");
        __sb.Append(NascitaStato);
      }
      if (DocumentoTipo != null && __isset.documentoTipo) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("DocumentoTipo: ");
        __sb.Append(DocumentoTipo);
      }
      if (DocumentoCodice != null && __isset.documentoCodice) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("DocumentoCodice: ");
        __sb.Append(DocumentoCodice);
      }
      if (DocumentoData != null && __isset.documentoData) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("DocumentoData: ");
        __sb.Append(DocumentoData);
      }
      if (DocumentoEnte != null && __isset.documentoEnte) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("DocumentoEnte: ");
        __sb.Append(DocumentoEnte);
      }
      if (DocumentoComune != null && __isset.documentoComune) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("DocumentoComune: ");
        __sb.Append(DocumentoComune);
      }
      if (DocumentoProvincia != null && __isset.documentoProvincia) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("DocumentoProvincia: ");
        __sb.Append(DocumentoProvincia);
      }
      if (DocumentoStato != null && __isset.documentoStato) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("DocumentoStato: ");
        __sb.Append(DocumentoStato);
      }
      if (CodiceFiscale != null && __isset.codiceFiscale) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("CodiceFiscale: ");
        __sb.Append(CodiceFiscale);
      }
      // With no present fields the builder still holds only the opening text, so the result is
      // "Rappresentante()".
      __sb.Append(")");
      return __sb.ToString();
    }

  }

}
