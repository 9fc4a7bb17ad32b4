// Written by hand in the style of the Thrift generator: the .thrift files of the hub are not in the tree,
// so the fields are the ones that the callers in 056 and 019 (and 185's hub client) use.
// The parts of AnagrafeSec that the other AnagrafeSec files use and do not hold.
using System;
using System.Collections.Generic;
using System.Text;
using Thrift;
using Thrift.Protocol;

namespace com.solradex.anagrafe.sec.thrift
{

  public partial class AnagrafeSec {
    public interface Iface {
      string crea(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CreaProfessionista elemento);
      string elimina(com.solradex.auth.thrift.SecurityToken securityToken, string codiceFiscaleOPiva);
      com.solradex.anagrafe.thrift.Professionista aggiungiLicenza(com.solradex.auth.thrift.SecurityToken securityToken, string codiceFiscaleOPiva, com.solradex.anagrafe.thrift.Licenza licenza);
      com.solradex.anagrafe.thrift.Professionista leggi(com.solradex.auth.thrift.SecurityToken securityToken, string codiceFiscaleOPiva);
      string valida(com.solradex.auth.thrift.SecurityToken securityToken, string codiceFiscaleOPiva, string sia);
      List<com.solradex.anagrafe.thrift.Professionista> elencoSoggetti(com.solradex.auth.thrift.SecurityToken securityToken, long scadenzaIl);
      List<com.solradex.anagrafe.thrift.Professionista> elencoSoggettiAttiviSolbero(com.solradex.auth.thrift.SecurityToken securityToken);
      List<com.solradex.anagrafe.thrift.Professionista> elencoSoggettiNonAttiviSolbero(com.solradex.auth.thrift.SecurityToken securityToken);
      com.solradex.anagrafe.thrift.Azienda creaAzienda(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFAzienda param);
      com.solradex.anagrafe.thrift.Azienda attivaLicenza(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFSia param);
      com.solradex.anagrafe.thrift.Azienda disattivaLicenza(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFSia param);
      com.solradex.anagrafe.thrift.Azienda eliminaAzienda(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFSia param);
      com.solradex.anagrafe.thrift.Azienda leggiAzienda(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFSia param);
      string asXML(com.solradex.auth.thrift.SecurityToken securityToken, string xml);
      List<string> findAllActive(com.solradex.auth.thrift.SecurityToken securityToken);
      void updateLastRead(com.solradex.auth.thrift.SecurityToken securityToken, string sia);
    }


    public partial class valida_args : TBase
    {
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
                if (field.Type == TType.String) {
                  CodiceFiscaleOPiva = iprot.ReadString();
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
          TStruct struc = new TStruct("valida_args");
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
          if (CodiceFiscaleOPiva != null && __isset.codiceFiscaleOPiva) {
            field.Name = "codiceFiscaleOPiva";
            field.Type = TType.String;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            oprot.WriteString(CodiceFiscaleOPiva);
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
          oprot.WriteFieldStop();
          oprot.WriteStructEnd();
        }
        finally
        {
          oprot.DecrementRecursionDepth();
        }
      }

      public override string ToString() {
        StringBuilder __sb = new StringBuilder("valida_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        if (CodiceFiscaleOPiva != null && __isset.codiceFiscaleOPiva) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("CodiceFiscaleOPiva: ");
          __sb.Append(CodiceFiscaleOPiva);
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


    [Serializable]
    public class valida_result : TBase
    {
      private string _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      public string Success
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

      public com.solradex.anagrafe.thrift.ValidationException ValidationException
      {
        get
        {
          return _validationException;
        }
        set
        {
          __isset.validationException = true;
          this._validationException = value;
        }
      }

      public com.solradex.anagrafe.thrift.GenericError GenericError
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
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      public valida_result() {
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
                if (field.Type == TType.String) {
                  Success = iprot.ReadString();
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == TType.Struct) {
                  ValidationException = new com.solradex.anagrafe.thrift.ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == TType.Struct) {
                  GenericError = new com.solradex.anagrafe.thrift.GenericError();
                  GenericError.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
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
          TStruct struc = new TStruct("valida_result");
          oprot.WriteStructBegin(struc);
          TField field = new TField();
          if (this.__isset.success) {
            if (Success != null) {
              field.Name = "Success";
              field.Type = TType.String;
              field.ID = 0;
              oprot.WriteFieldBegin(field);
              oprot.WriteString(Success);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.validationException) {
            if (ValidationException != null) {
              field.Name = "ValidationException";
              field.Type = TType.Struct;
              field.ID = 1;
              oprot.WriteFieldBegin(field);
              ValidationException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.genericError) {
            if (GenericError != null) {
              field.Name = "GenericError";
              field.Type = TType.Struct;
              field.ID = 2;
              oprot.WriteFieldBegin(field);
              GenericError.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = TType.Struct;
              field.ID = 3;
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
        StringBuilder __sb = new StringBuilder("valida_result(");
        bool __first = true;
        if (Success != null && __isset.success) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Success: ");
          __sb.Append(Success);
        }
        if (ValidationException != null && __isset.validationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("ValidationException: ");
          __sb.Append(ValidationException== null ? "<null>" : ValidationException.ToString());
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


    [Serializable]
    public class elencoSoggetti_args : TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private long _scadenzaIl;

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

      public long ScadenzaIl
      {
        get
        {
          return _scadenzaIl;
        }
        set
        {
          __isset.scadenzaIl = true;
          this._scadenzaIl = value;
        }
      }

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool scadenzaIl;
      }

      public elencoSoggetti_args() {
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
                if (field.Type == TType.I64) {
                  ScadenzaIl = iprot.ReadI64();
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
          TStruct struc = new TStruct("elencoSoggetti_args");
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
          if (__isset.scadenzaIl) {
            field.Name = "scadenzaIl";
            field.Type = TType.I64;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            oprot.WriteI64(ScadenzaIl);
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
        StringBuilder __sb = new StringBuilder("elencoSoggetti_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        if (__isset.scadenzaIl) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("ScadenzaIl: ");
          __sb.Append(ScadenzaIl);
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public class elencoSoggetti_result : TBase
    {
      private List<com.solradex.anagrafe.thrift.Professionista> _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      public List<com.solradex.anagrafe.thrift.Professionista> Success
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

      public com.solradex.anagrafe.thrift.ValidationException ValidationException
      {
        get
        {
          return _validationException;
        }
        set
        {
          __isset.validationException = true;
          this._validationException = value;
        }
      }

      public com.solradex.anagrafe.thrift.GenericError GenericError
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
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      public elencoSoggetti_result() {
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
                if (field.Type == TType.List) {
                  {
                    Success = new List<com.solradex.anagrafe.thrift.Professionista>();
                    TList _list17 = iprot.ReadListBegin();
                    for( int _i18 = 0; _i18 < _list17.Count; ++_i18)
                    {
                      com.solradex.anagrafe.thrift.Professionista _elem19;
                      _elem19 = new com.solradex.anagrafe.thrift.Professionista();
                      _elem19.Read(iprot);
                      Success.Add(_elem19);
                    }
                    iprot.ReadListEnd();
                  }
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == TType.Struct) {
                  ValidationException = new com.solradex.anagrafe.thrift.ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == TType.Struct) {
                  GenericError = new com.solradex.anagrafe.thrift.GenericError();
                  GenericError.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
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
          TStruct struc = new TStruct("elencoSoggetti_result");
          oprot.WriteStructBegin(struc);
          TField field = new TField();
          if (this.__isset.success) {
            if (Success != null) {
              field.Name = "Success";
              field.Type = TType.List;
              field.ID = 0;
              oprot.WriteFieldBegin(field);
              {
                oprot.WriteListBegin(new TList(TType.Struct, Success.Count));
                foreach (com.solradex.anagrafe.thrift.Professionista _iter20 in Success)
                {
                  _iter20.Write(oprot);
                }
                oprot.WriteListEnd();
              }
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.validationException) {
            if (ValidationException != null) {
              field.Name = "ValidationException";
              field.Type = TType.Struct;
              field.ID = 1;
              oprot.WriteFieldBegin(field);
              ValidationException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.genericError) {
            if (GenericError != null) {
              field.Name = "GenericError";
              field.Type = TType.Struct;
              field.ID = 2;
              oprot.WriteFieldBegin(field);
              GenericError.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = TType.Struct;
              field.ID = 3;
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
        StringBuilder __sb = new StringBuilder("elencoSoggetti_result(");
        bool __first = true;
        if (Success != null && __isset.success) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Success: ");
          __sb.Append(Success== null ? "<null>" : Success.ToString());
        }
        if (ValidationException != null && __isset.validationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("ValidationException: ");
          __sb.Append(ValidationException== null ? "<null>" : ValidationException.ToString());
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


    [Serializable]
    public class elencoSoggettiAttiviSolbero_args : TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;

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

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
      }

      public elencoSoggettiAttiviSolbero_args() {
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
          TStruct struc = new TStruct("elencoSoggettiAttiviSolbero_args");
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
          oprot.WriteFieldStop();
          oprot.WriteStructEnd();
        }
        finally
        {
          oprot.DecrementRecursionDepth();
        }
      }

      public override string ToString() {
        StringBuilder __sb = new StringBuilder("elencoSoggettiAttiviSolbero_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public class elencoSoggettiAttiviSolbero_result : TBase
    {
      private List<com.solradex.anagrafe.thrift.Professionista> _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      public List<com.solradex.anagrafe.thrift.Professionista> Success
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

      public com.solradex.anagrafe.thrift.ValidationException ValidationException
      {
        get
        {
          return _validationException;
        }
        set
        {
          __isset.validationException = true;
          this._validationException = value;
        }
      }

      public com.solradex.anagrafe.thrift.GenericError GenericError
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
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      public elencoSoggettiAttiviSolbero_result() {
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
                if (field.Type == TType.List) {
                  {
                    Success = new List<com.solradex.anagrafe.thrift.Professionista>();
                    TList _list21 = iprot.ReadListBegin();
                    for( int _i22 = 0; _i22 < _list21.Count; ++_i22)
                    {
                      com.solradex.anagrafe.thrift.Professionista _elem23;
                      _elem23 = new com.solradex.anagrafe.thrift.Professionista();
                      _elem23.Read(iprot);
                      Success.Add(_elem23);
                    }
                    iprot.ReadListEnd();
                  }
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == TType.Struct) {
                  ValidationException = new com.solradex.anagrafe.thrift.ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == TType.Struct) {
                  GenericError = new com.solradex.anagrafe.thrift.GenericError();
                  GenericError.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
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
          TStruct struc = new TStruct("elencoSoggettiAttiviSolbero_result");
          oprot.WriteStructBegin(struc);
          TField field = new TField();
          if (this.__isset.success) {
            if (Success != null) {
              field.Name = "Success";
              field.Type = TType.List;
              field.ID = 0;
              oprot.WriteFieldBegin(field);
              {
                oprot.WriteListBegin(new TList(TType.Struct, Success.Count));
                foreach (com.solradex.anagrafe.thrift.Professionista _iter24 in Success)
                {
                  _iter24.Write(oprot);
                }
                oprot.WriteListEnd();
              }
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.validationException) {
            if (ValidationException != null) {
              field.Name = "ValidationException";
              field.Type = TType.Struct;
              field.ID = 1;
              oprot.WriteFieldBegin(field);
              ValidationException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.genericError) {
            if (GenericError != null) {
              field.Name = "GenericError";
              field.Type = TType.Struct;
              field.ID = 2;
              oprot.WriteFieldBegin(field);
              GenericError.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = TType.Struct;
              field.ID = 3;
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
        StringBuilder __sb = new StringBuilder("elencoSoggettiAttiviSolbero_result(");
        bool __first = true;
        if (Success != null && __isset.success) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Success: ");
          __sb.Append(Success== null ? "<null>" : Success.ToString());
        }
        if (ValidationException != null && __isset.validationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("ValidationException: ");
          __sb.Append(ValidationException== null ? "<null>" : ValidationException.ToString());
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


    [Serializable]
    public class elencoSoggettiNonAttiviSolbero_args : TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;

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

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
      }

      public elencoSoggettiNonAttiviSolbero_args() {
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
          TStruct struc = new TStruct("elencoSoggettiNonAttiviSolbero_args");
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
          oprot.WriteFieldStop();
          oprot.WriteStructEnd();
        }
        finally
        {
          oprot.DecrementRecursionDepth();
        }
      }

      public override string ToString() {
        StringBuilder __sb = new StringBuilder("elencoSoggettiNonAttiviSolbero_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public class elencoSoggettiNonAttiviSolbero_result : TBase
    {
      private List<com.solradex.anagrafe.thrift.Professionista> _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      public List<com.solradex.anagrafe.thrift.Professionista> Success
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

      public com.solradex.anagrafe.thrift.ValidationException ValidationException
      {
        get
        {
          return _validationException;
        }
        set
        {
          __isset.validationException = true;
          this._validationException = value;
        }
      }

      public com.solradex.anagrafe.thrift.GenericError GenericError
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
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      public elencoSoggettiNonAttiviSolbero_result() {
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
                if (field.Type == TType.List) {
                  {
                    Success = new List<com.solradex.anagrafe.thrift.Professionista>();
                    TList _list25 = iprot.ReadListBegin();
                    for( int _i26 = 0; _i26 < _list25.Count; ++_i26)
                    {
                      com.solradex.anagrafe.thrift.Professionista _elem27;
                      _elem27 = new com.solradex.anagrafe.thrift.Professionista();
                      _elem27.Read(iprot);
                      Success.Add(_elem27);
                    }
                    iprot.ReadListEnd();
                  }
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == TType.Struct) {
                  ValidationException = new com.solradex.anagrafe.thrift.ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == TType.Struct) {
                  GenericError = new com.solradex.anagrafe.thrift.GenericError();
                  GenericError.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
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
          TStruct struc = new TStruct("elencoSoggettiNonAttiviSolbero_result");
          oprot.WriteStructBegin(struc);
          TField field = new TField();
          if (this.__isset.success) {
            if (Success != null) {
              field.Name = "Success";
              field.Type = TType.List;
              field.ID = 0;
              oprot.WriteFieldBegin(field);
              {
                oprot.WriteListBegin(new TList(TType.Struct, Success.Count));
                foreach (com.solradex.anagrafe.thrift.Professionista _iter28 in Success)
                {
                  _iter28.Write(oprot);
                }
                oprot.WriteListEnd();
              }
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.validationException) {
            if (ValidationException != null) {
              field.Name = "ValidationException";
              field.Type = TType.Struct;
              field.ID = 1;
              oprot.WriteFieldBegin(field);
              ValidationException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.genericError) {
            if (GenericError != null) {
              field.Name = "GenericError";
              field.Type = TType.Struct;
              field.ID = 2;
              oprot.WriteFieldBegin(field);
              GenericError.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = TType.Struct;
              field.ID = 3;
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
        StringBuilder __sb = new StringBuilder("elencoSoggettiNonAttiviSolbero_result(");
        bool __first = true;
        if (Success != null && __isset.success) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Success: ");
          __sb.Append(Success== null ? "<null>" : Success.ToString());
        }
        if (ValidationException != null && __isset.validationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("ValidationException: ");
          __sb.Append(ValidationException== null ? "<null>" : ValidationException.ToString());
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


    [Serializable]
    public class creaAzienda_args : TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private com.solradex.anagrafe.thrift.CFAzienda _param;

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

      public com.solradex.anagrafe.thrift.CFAzienda Param
      {
        get
        {
          return _param;
        }
        set
        {
          __isset.param = true;
          this._param = value;
        }
      }

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool param;
      }

      public creaAzienda_args() {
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
                  Param = new com.solradex.anagrafe.thrift.CFAzienda();
                  Param.Read(iprot);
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
          TStruct struc = new TStruct("creaAzienda_args");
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
          if (Param != null && __isset.param) {
            field.Name = "param";
            field.Type = TType.Struct;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            Param.Write(oprot);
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
        StringBuilder __sb = new StringBuilder("creaAzienda_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        if (Param != null && __isset.param) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Param: ");
          __sb.Append(Param== null ? "<null>" : Param.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public class creaAzienda_result : TBase
    {
      private com.solradex.anagrafe.thrift.Azienda _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      public com.solradex.anagrafe.thrift.Azienda Success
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

      public com.solradex.anagrafe.thrift.ValidationException ValidationException
      {
        get
        {
          return _validationException;
        }
        set
        {
          __isset.validationException = true;
          this._validationException = value;
        }
      }

      public com.solradex.anagrafe.thrift.GenericError GenericError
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
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      public creaAzienda_result() {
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
                  Success = new com.solradex.anagrafe.thrift.Azienda();
                  Success.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == TType.Struct) {
                  ValidationException = new com.solradex.anagrafe.thrift.ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == TType.Struct) {
                  GenericError = new com.solradex.anagrafe.thrift.GenericError();
                  GenericError.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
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
          TStruct struc = new TStruct("creaAzienda_result");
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
          } else if (this.__isset.validationException) {
            if (ValidationException != null) {
              field.Name = "ValidationException";
              field.Type = TType.Struct;
              field.ID = 1;
              oprot.WriteFieldBegin(field);
              ValidationException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.genericError) {
            if (GenericError != null) {
              field.Name = "GenericError";
              field.Type = TType.Struct;
              field.ID = 2;
              oprot.WriteFieldBegin(field);
              GenericError.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = TType.Struct;
              field.ID = 3;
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
        StringBuilder __sb = new StringBuilder("creaAzienda_result(");
        bool __first = true;
        if (Success != null && __isset.success) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Success: ");
          __sb.Append(Success== null ? "<null>" : Success.ToString());
        }
        if (ValidationException != null && __isset.validationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("ValidationException: ");
          __sb.Append(ValidationException== null ? "<null>" : ValidationException.ToString());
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


    [Serializable]
    public class attivaLicenza_args : TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private com.solradex.anagrafe.thrift.CFSia _param;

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

      public com.solradex.anagrafe.thrift.CFSia Param
      {
        get
        {
          return _param;
        }
        set
        {
          __isset.param = true;
          this._param = value;
        }
      }

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool param;
      }

      public attivaLicenza_args() {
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
                  Param = new com.solradex.anagrafe.thrift.CFSia();
                  Param.Read(iprot);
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
          TStruct struc = new TStruct("attivaLicenza_args");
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
          if (Param != null && __isset.param) {
            field.Name = "param";
            field.Type = TType.Struct;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            Param.Write(oprot);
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
        StringBuilder __sb = new StringBuilder("attivaLicenza_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        if (Param != null && __isset.param) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Param: ");
          __sb.Append(Param== null ? "<null>" : Param.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public class attivaLicenza_result : TBase
    {
      private com.solradex.anagrafe.thrift.Azienda _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      public com.solradex.anagrafe.thrift.Azienda Success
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

      public com.solradex.anagrafe.thrift.ValidationException ValidationException
      {
        get
        {
          return _validationException;
        }
        set
        {
          __isset.validationException = true;
          this._validationException = value;
        }
      }

      public com.solradex.anagrafe.thrift.GenericError GenericError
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
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      public attivaLicenza_result() {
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
                  Success = new com.solradex.anagrafe.thrift.Azienda();
                  Success.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == TType.Struct) {
                  ValidationException = new com.solradex.anagrafe.thrift.ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == TType.Struct) {
                  GenericError = new com.solradex.anagrafe.thrift.GenericError();
                  GenericError.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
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
          TStruct struc = new TStruct("attivaLicenza_result");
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
          } else if (this.__isset.validationException) {
            if (ValidationException != null) {
              field.Name = "ValidationException";
              field.Type = TType.Struct;
              field.ID = 1;
              oprot.WriteFieldBegin(field);
              ValidationException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.genericError) {
            if (GenericError != null) {
              field.Name = "GenericError";
              field.Type = TType.Struct;
              field.ID = 2;
              oprot.WriteFieldBegin(field);
              GenericError.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = TType.Struct;
              field.ID = 3;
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
        StringBuilder __sb = new StringBuilder("attivaLicenza_result(");
        bool __first = true;
        if (Success != null && __isset.success) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Success: ");
          __sb.Append(Success== null ? "<null>" : Success.ToString());
        }
        if (ValidationException != null && __isset.validationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("ValidationException: ");
          __sb.Append(ValidationException== null ? "<null>" : ValidationException.ToString());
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


    [Serializable]
    public class disattivaLicenza_args : TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private com.solradex.anagrafe.thrift.CFSia _param;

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

      public com.solradex.anagrafe.thrift.CFSia Param
      {
        get
        {
          return _param;
        }
        set
        {
          __isset.param = true;
          this._param = value;
        }
      }

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool param;
      }

      public disattivaLicenza_args() {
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
                  Param = new com.solradex.anagrafe.thrift.CFSia();
                  Param.Read(iprot);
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
          TStruct struc = new TStruct("disattivaLicenza_args");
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
          if (Param != null && __isset.param) {
            field.Name = "param";
            field.Type = TType.Struct;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            Param.Write(oprot);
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
        StringBuilder __sb = new StringBuilder("disattivaLicenza_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        if (Param != null && __isset.param) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Param: ");
          __sb.Append(Param== null ? "<null>" : Param.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public class disattivaLicenza_result : TBase
    {
      private com.solradex.anagrafe.thrift.Azienda _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      public com.solradex.anagrafe.thrift.Azienda Success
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

      public com.solradex.anagrafe.thrift.ValidationException ValidationException
      {
        get
        {
          return _validationException;
        }
        set
        {
          __isset.validationException = true;
          this._validationException = value;
        }
      }

      public com.solradex.anagrafe.thrift.GenericError GenericError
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
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      public disattivaLicenza_result() {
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
                  Success = new com.solradex.anagrafe.thrift.Azienda();
                  Success.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == TType.Struct) {
                  ValidationException = new com.solradex.anagrafe.thrift.ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == TType.Struct) {
                  GenericError = new com.solradex.anagrafe.thrift.GenericError();
                  GenericError.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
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
          TStruct struc = new TStruct("disattivaLicenza_result");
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
          } else if (this.__isset.validationException) {
            if (ValidationException != null) {
              field.Name = "ValidationException";
              field.Type = TType.Struct;
              field.ID = 1;
              oprot.WriteFieldBegin(field);
              ValidationException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.genericError) {
            if (GenericError != null) {
              field.Name = "GenericError";
              field.Type = TType.Struct;
              field.ID = 2;
              oprot.WriteFieldBegin(field);
              GenericError.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = TType.Struct;
              field.ID = 3;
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
        StringBuilder __sb = new StringBuilder("disattivaLicenza_result(");
        bool __first = true;
        if (Success != null && __isset.success) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Success: ");
          __sb.Append(Success== null ? "<null>" : Success.ToString());
        }
        if (ValidationException != null && __isset.validationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("ValidationException: ");
          __sb.Append(ValidationException== null ? "<null>" : ValidationException.ToString());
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


    [Serializable]
    public class eliminaAzienda_args : TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private com.solradex.anagrafe.thrift.CFSia _param;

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

      public com.solradex.anagrafe.thrift.CFSia Param
      {
        get
        {
          return _param;
        }
        set
        {
          __isset.param = true;
          this._param = value;
        }
      }

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool param;
      }

      public eliminaAzienda_args() {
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
                  Param = new com.solradex.anagrafe.thrift.CFSia();
                  Param.Read(iprot);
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
          TStruct struc = new TStruct("eliminaAzienda_args");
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
          if (Param != null && __isset.param) {
            field.Name = "param";
            field.Type = TType.Struct;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            Param.Write(oprot);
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
        StringBuilder __sb = new StringBuilder("eliminaAzienda_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        if (Param != null && __isset.param) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Param: ");
          __sb.Append(Param== null ? "<null>" : Param.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public class eliminaAzienda_result : TBase
    {
      private com.solradex.anagrafe.thrift.Azienda _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      public com.solradex.anagrafe.thrift.Azienda Success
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

      public com.solradex.anagrafe.thrift.ValidationException ValidationException
      {
        get
        {
          return _validationException;
        }
        set
        {
          __isset.validationException = true;
          this._validationException = value;
        }
      }

      public com.solradex.anagrafe.thrift.GenericError GenericError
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
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      public eliminaAzienda_result() {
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
                  Success = new com.solradex.anagrafe.thrift.Azienda();
                  Success.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == TType.Struct) {
                  ValidationException = new com.solradex.anagrafe.thrift.ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == TType.Struct) {
                  GenericError = new com.solradex.anagrafe.thrift.GenericError();
                  GenericError.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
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
          TStruct struc = new TStruct("eliminaAzienda_result");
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
          } else if (this.__isset.validationException) {
            if (ValidationException != null) {
              field.Name = "ValidationException";
              field.Type = TType.Struct;
              field.ID = 1;
              oprot.WriteFieldBegin(field);
              ValidationException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.genericError) {
            if (GenericError != null) {
              field.Name = "GenericError";
              field.Type = TType.Struct;
              field.ID = 2;
              oprot.WriteFieldBegin(field);
              GenericError.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = TType.Struct;
              field.ID = 3;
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
        StringBuilder __sb = new StringBuilder("eliminaAzienda_result(");
        bool __first = true;
        if (Success != null && __isset.success) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Success: ");
          __sb.Append(Success== null ? "<null>" : Success.ToString());
        }
        if (ValidationException != null && __isset.validationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("ValidationException: ");
          __sb.Append(ValidationException== null ? "<null>" : ValidationException.ToString());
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


    [Serializable]
    public class leggiAzienda_args : TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private com.solradex.anagrafe.thrift.CFSia _param;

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

      public com.solradex.anagrafe.thrift.CFSia Param
      {
        get
        {
          return _param;
        }
        set
        {
          __isset.param = true;
          this._param = value;
        }
      }

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool param;
      }

      public leggiAzienda_args() {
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
                  Param = new com.solradex.anagrafe.thrift.CFSia();
                  Param.Read(iprot);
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
          TStruct struc = new TStruct("leggiAzienda_args");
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
          if (Param != null && __isset.param) {
            field.Name = "param";
            field.Type = TType.Struct;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            Param.Write(oprot);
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
        StringBuilder __sb = new StringBuilder("leggiAzienda_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        if (Param != null && __isset.param) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Param: ");
          __sb.Append(Param== null ? "<null>" : Param.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public class leggiAzienda_result : TBase
    {
      private com.solradex.anagrafe.thrift.Azienda _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      public com.solradex.anagrafe.thrift.Azienda Success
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

      public com.solradex.anagrafe.thrift.ValidationException ValidationException
      {
        get
        {
          return _validationException;
        }
        set
        {
          __isset.validationException = true;
          this._validationException = value;
        }
      }

      public com.solradex.anagrafe.thrift.GenericError GenericError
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
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      public leggiAzienda_result() {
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
                  Success = new com.solradex.anagrafe.thrift.Azienda();
                  Success.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == TType.Struct) {
                  ValidationException = new com.solradex.anagrafe.thrift.ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == TType.Struct) {
                  GenericError = new com.solradex.anagrafe.thrift.GenericError();
                  GenericError.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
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
          TStruct struc = new TStruct("leggiAzienda_result");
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
          } else if (this.__isset.validationException) {
            if (ValidationException != null) {
              field.Name = "ValidationException";
              field.Type = TType.Struct;
              field.ID = 1;
              oprot.WriteFieldBegin(field);
              ValidationException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.genericError) {
            if (GenericError != null) {
              field.Name = "GenericError";
              field.Type = TType.Struct;
              field.ID = 2;
              oprot.WriteFieldBegin(field);
              GenericError.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = TType.Struct;
              field.ID = 3;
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
        StringBuilder __sb = new StringBuilder("leggiAzienda_result(");
        bool __first = true;
        if (Success != null && __isset.success) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Success: ");
          __sb.Append(Success== null ? "<null>" : Success.ToString());
        }
        if (ValidationException != null && __isset.validationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("ValidationException: ");
          __sb.Append(ValidationException== null ? "<null>" : ValidationException.ToString());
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


    [Serializable]
    public class asXML_args : TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private string _xml;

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

      public string Xml
      {
        get
        {
          return _xml;
        }
        set
        {
          __isset.xml = true;
          this._xml = value;
        }
      }

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool xml;
      }

      public asXML_args() {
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
                if (field.Type == TType.String) {
                  Xml = iprot.ReadString();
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
          TStruct struc = new TStruct("asXML_args");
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
          if (Xml != null && __isset.xml) {
            field.Name = "xml";
            field.Type = TType.String;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            oprot.WriteString(Xml);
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
        StringBuilder __sb = new StringBuilder("asXML_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        if (Xml != null && __isset.xml) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Xml: ");
          __sb.Append(Xml);
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public class asXML_result : TBase
    {
      private string _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      public string Success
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

      public com.solradex.anagrafe.thrift.ValidationException ValidationException
      {
        get
        {
          return _validationException;
        }
        set
        {
          __isset.validationException = true;
          this._validationException = value;
        }
      }

      public com.solradex.anagrafe.thrift.GenericError GenericError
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
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      public asXML_result() {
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
                if (field.Type == TType.String) {
                  Success = iprot.ReadString();
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == TType.Struct) {
                  ValidationException = new com.solradex.anagrafe.thrift.ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == TType.Struct) {
                  GenericError = new com.solradex.anagrafe.thrift.GenericError();
                  GenericError.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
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
          TStruct struc = new TStruct("asXML_result");
          oprot.WriteStructBegin(struc);
          TField field = new TField();
          if (this.__isset.success) {
            if (Success != null) {
              field.Name = "Success";
              field.Type = TType.String;
              field.ID = 0;
              oprot.WriteFieldBegin(field);
              oprot.WriteString(Success);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.validationException) {
            if (ValidationException != null) {
              field.Name = "ValidationException";
              field.Type = TType.Struct;
              field.ID = 1;
              oprot.WriteFieldBegin(field);
              ValidationException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.genericError) {
            if (GenericError != null) {
              field.Name = "GenericError";
              field.Type = TType.Struct;
              field.ID = 2;
              oprot.WriteFieldBegin(field);
              GenericError.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = TType.Struct;
              field.ID = 3;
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
        StringBuilder __sb = new StringBuilder("asXML_result(");
        bool __first = true;
        if (Success != null && __isset.success) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Success: ");
          __sb.Append(Success);
        }
        if (ValidationException != null && __isset.validationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("ValidationException: ");
          __sb.Append(ValidationException== null ? "<null>" : ValidationException.ToString());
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


    [Serializable]
    public class findAllActive_args : TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;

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

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
      }

      public findAllActive_args() {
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
          TStruct struc = new TStruct("findAllActive_args");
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
          oprot.WriteFieldStop();
          oprot.WriteStructEnd();
        }
        finally
        {
          oprot.DecrementRecursionDepth();
        }
      }

      public override string ToString() {
        StringBuilder __sb = new StringBuilder("findAllActive_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public class findAllActive_result : TBase
    {
      private List<string> _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      public List<string> Success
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

      public com.solradex.anagrafe.thrift.ValidationException ValidationException
      {
        get
        {
          return _validationException;
        }
        set
        {
          __isset.validationException = true;
          this._validationException = value;
        }
      }

      public com.solradex.anagrafe.thrift.GenericError GenericError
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
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      public findAllActive_result() {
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
                if (field.Type == TType.List) {
                  {
                    Success = new List<string>();
                    TList _list29 = iprot.ReadListBegin();
                    for( int _i30 = 0; _i30 < _list29.Count; ++_i30)
                    {
                      string _elem31;
                      _elem31 = iprot.ReadString();
                      Success.Add(_elem31);
                    }
                    iprot.ReadListEnd();
                  }
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == TType.Struct) {
                  ValidationException = new com.solradex.anagrafe.thrift.ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == TType.Struct) {
                  GenericError = new com.solradex.anagrafe.thrift.GenericError();
                  GenericError.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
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
          TStruct struc = new TStruct("findAllActive_result");
          oprot.WriteStructBegin(struc);
          TField field = new TField();
          if (this.__isset.success) {
            if (Success != null) {
              field.Name = "Success";
              field.Type = TType.List;
              field.ID = 0;
              oprot.WriteFieldBegin(field);
              {
                oprot.WriteListBegin(new TList(TType.String, Success.Count));
                foreach (string _iter32 in Success)
                {
                  oprot.WriteString(_iter32);
                }
                oprot.WriteListEnd();
              }
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.validationException) {
            if (ValidationException != null) {
              field.Name = "ValidationException";
              field.Type = TType.Struct;
              field.ID = 1;
              oprot.WriteFieldBegin(field);
              ValidationException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.genericError) {
            if (GenericError != null) {
              field.Name = "GenericError";
              field.Type = TType.Struct;
              field.ID = 2;
              oprot.WriteFieldBegin(field);
              GenericError.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = TType.Struct;
              field.ID = 3;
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
        StringBuilder __sb = new StringBuilder("findAllActive_result(");
        bool __first = true;
        if (Success != null && __isset.success) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Success: ");
          __sb.Append(Success== null ? "<null>" : Success.ToString());
        }
        if (ValidationException != null && __isset.validationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("ValidationException: ");
          __sb.Append(ValidationException== null ? "<null>" : ValidationException.ToString());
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


    [Serializable]
    public class updateLastRead_args : TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private string _sia;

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
        public bool securityToken;
        public bool sia;
      }

      public updateLastRead_args() {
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
          TStruct struc = new TStruct("updateLastRead_args");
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
        StringBuilder __sb = new StringBuilder("updateLastRead_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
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


    [Serializable]
    public class updateLastRead_result : TBase
    {
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      public com.solradex.anagrafe.thrift.ValidationException ValidationException
      {
        get
        {
          return _validationException;
        }
        set
        {
          __isset.validationException = true;
          this._validationException = value;
        }
      }

      public com.solradex.anagrafe.thrift.GenericError GenericError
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
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      public updateLastRead_result() {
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
                  ValidationException = new com.solradex.anagrafe.thrift.ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == TType.Struct) {
                  GenericError = new com.solradex.anagrafe.thrift.GenericError();
                  GenericError.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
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
          TStruct struc = new TStruct("updateLastRead_result");
          oprot.WriteStructBegin(struc);
          TField field = new TField();
          if (this.__isset.validationException) {
            if (ValidationException != null) {
              field.Name = "ValidationException";
              field.Type = TType.Struct;
              field.ID = 1;
              oprot.WriteFieldBegin(field);
              ValidationException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.genericError) {
            if (GenericError != null) {
              field.Name = "GenericError";
              field.Type = TType.Struct;
              field.ID = 2;
              oprot.WriteFieldBegin(field);
              GenericError.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = TType.Struct;
              field.ID = 3;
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
        StringBuilder __sb = new StringBuilder("updateLastRead_result(");
        bool __first = true;
        if (ValidationException != null && __isset.validationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("ValidationException: ");
          __sb.Append(ValidationException== null ? "<null>" : ValidationException.ToString());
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
