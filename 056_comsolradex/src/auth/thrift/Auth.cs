// Written by hand in the style of the Thrift generator: the .thrift files of the hub are not in the tree,
// so the fields are the ones that the callers in 056 and 019 (and 185's hub client) use.
using System;
using System.Collections.Generic;
using System.Text;
using Thrift;
using Thrift.Protocol;

namespace com.solradex.auth.thrift
{

  /// <summary>
  /// Issued by Auth.authRequest and handed back with every call of the other hub services.
  /// </summary>
  [Serializable]
  public class SecurityToken : TBase
  {
    private string _token;

    public string Token
    {
      get
      {
        return _token;
      }
      set
      {
        __isset.token = true;
        this._token = value;
      }
    }

    public Isset __isset;
    [Serializable]
    public struct Isset {
      public bool token;
    }

    public SecurityToken() {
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
                Token = iprot.ReadString();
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
        TStruct struc = new TStruct("SecurityToken");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (Token != null && __isset.token) {
          field.Name = "token";
          field.Type = TType.String;
          field.ID = 1;
          oprot.WriteFieldBegin(field);
          oprot.WriteString(Token);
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
      StringBuilder __sb = new StringBuilder("SecurityToken(");
      bool __first = true;
      if (Token != null && __isset.token) {
        if(!__first) { __sb.Append(", "); }
        __first = false;
        __sb.Append("Token: ");
        __sb.Append(Token);
      }
      __sb.Append(")");
      return __sb.ToString();
    }

  }


  /// <summary>
  /// Refused authentication or an expired or unknown token.
  /// </summary>
  [Serializable]
  public class AuthenticationException : TException, TBase
  {
    private string _message;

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
      public bool message;
    }

    public AuthenticationException() {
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
        TStruct struc = new TStruct("AuthenticationException");
        oprot.WriteStructBegin(struc);
        TField field = new TField();
        if (Message != null && __isset.message) {
          field.Name = "message";
          field.Type = TType.String;
          field.ID = 1;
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
      StringBuilder __sb = new StringBuilder("AuthenticationException(");
      bool __first = true;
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
  /// Hub authentication: a professional (tax code or VAT number) and a nonce (the customer code) give a
  /// SecurityToken.
  /// </summary>
  public partial class Auth {
    public interface Iface {
      com.solradex.auth.thrift.SecurityToken authRequest(string codiceFiscaleOPiva, string nonce);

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


      public com.solradex.auth.thrift.SecurityToken authRequest(string codiceFiscaleOPiva, string nonce)
      {
        send_authRequest(codiceFiscaleOPiva, nonce);
        return recv_authRequest();
      }

      public void send_authRequest(string codiceFiscaleOPiva, string nonce)
      {
        oprot_.WriteMessageBegin(new TMessage("authRequest", TMessageType.Call, seqid_));
        authRequest_args args = new authRequest_args();
        args.CodiceFiscaleOPiva = codiceFiscaleOPiva;
        args.Nonce = nonce;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      public com.solradex.auth.thrift.SecurityToken recv_authRequest()
      {
        TMessage msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          TApplicationException x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        authRequest_result result = new authRequest_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "authRequest failed: unknown result");
      }

    }

    [Serializable]
    public class authRequest_args : TBase
    {
      private string _codiceFiscaleOPiva;
      private string _nonce;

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

      public string Nonce
      {
        get
        {
          return _nonce;
        }
        set
        {
          __isset.nonce = true;
          this._nonce = value;
        }
      }

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool codiceFiscaleOPiva;
        public bool nonce;
      }

      public authRequest_args() {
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
                  Nonce = iprot.ReadString();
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
          TStruct struc = new TStruct("authRequest_args");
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
          if (Nonce != null && __isset.nonce) {
            field.Name = "nonce";
            field.Type = TType.String;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            oprot.WriteString(Nonce);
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
        StringBuilder __sb = new StringBuilder("authRequest_args(");
        bool __first = true;
        if (CodiceFiscaleOPiva != null && __isset.codiceFiscaleOPiva) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("CodiceFiscaleOPiva: ");
          __sb.Append(CodiceFiscaleOPiva);
        }
        if (Nonce != null && __isset.nonce) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Nonce: ");
          __sb.Append(Nonce);
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public class authRequest_result : TBase
    {
      private com.solradex.auth.thrift.SecurityToken _success;
      private AuthenticationException _authException;

      public com.solradex.auth.thrift.SecurityToken Success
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

      public AuthenticationException AuthException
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
        public bool authException;
      }

      public authRequest_result() {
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
                  Success = new com.solradex.auth.thrift.SecurityToken();
                  Success.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == TType.Struct) {
                  AuthException = new AuthenticationException();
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
          TStruct struc = new TStruct("authRequest_result");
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
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = TType.Struct;
              field.ID = 1;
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
        StringBuilder __sb = new StringBuilder("authRequest_result(");
        bool __first = true;
        if (Success != null && __isset.success) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Success: ");
          __sb.Append(Success== null ? "<null>" : Success.ToString());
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
