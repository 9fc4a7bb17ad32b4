/*
 * Defines the Thrift argument and result structs for the calls elimina, aggiungiLicenza, leggi and
 * valida, nested inside the AnagrafeSec class. Each *_args class carries a SecurityToken, a
 * CodiceFiscaleOPiva string and, for some calls, one more value. Each *_result class holds either
 * a Success value or one of three error structs. Property setters flip a matching flag in a public
 * Isset struct, and Write, Read and ToString use those flags to decide which fields exist. Write
 * and Read wrap their work in the protocol's recursion-depth counter and emit or consume ID-tagged
 * fields ending in a STOP marker, so both sides must agree on IDs and types.
 */
using System;
using System.Text;
using Thrift.Protocol;

namespace com.solradex.anagrafe.sec.thrift
{
  public partial class AnagrafeSec {
    public partial class elimina_args : Thrift.Protocol.TBase
    {

      /// <summary>
      /// One flag per elimina_args field, all false by default. Write and ToString include a field
      /// only when its flag is true and its value is non-null.
      /// </summary>
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool codiceFiscaleOPiva;
      }

      /// <summary>
      /// Serializes elimina_args as a struct: field 1 is the token as a nested struct, field 2 is a
      /// string, then STOP. Example: with only CodiceFiscaleOPiva set to "X", the output is
      /// struct-begin, field 2 string "X", STOP, struct-end.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        // Incremented before any nested write, so SecurityToken.Write runs one level deeper. The
        // finally block undoes it even when a write throws, which keeps the counter balanced for
        // later calls on the same protocol.
        oprot.IncrementRecursionDepth();
        try
        {
          TStruct struc = new TStruct("elimina_args");
          oprot.WriteStructBegin(struc);
          // A single TField is reused for every field. Each block overwrites Name, Type and ID
          // before WriteFieldBegin, so values from the previous field never carry over.
          TField field = new TField();
          // Both conditions are required. A true flag with a null value writes nothing, which
          // avoids calling Write on null. A non-null value whose flag is false is also left out.
          if (SecurityToken != null && __isset.securityToken) {
            field.Name = "securityToken";
            field.Type = TType.Struct;
            field.ID = 1;
            oprot.WriteFieldBegin(field);
            SecurityToken.Write(oprot);
            oprot.WriteFieldEnd();
          }
          // The string field follows the same rule: it is written only if it is both flagged and
          // non-null. An empty string still counts as non-null and is sent.
          if (CodiceFiscaleOPiva != null && __isset.codiceFiscaleOPiva) {
            field.Name = "codiceFiscaleOPiva";
            field.Type = TType.String;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            oprot.WriteString(CodiceFiscaleOPiva);
            oprot.WriteFieldEnd();
          }
          // The STOP marker ends the reader's field loop. Without it, Read would keep consuming
          // whatever bytes follow the struct.
          oprot.WriteFieldStop();
          oprot.WriteStructEnd();
        }
        finally
        {
          oprot.DecrementRecursionDepth();
        }
      }

      /// <summary>
      /// Lists only flagged, non-null fields, for example "elimina_args(SecurityToken: ...,
      /// CodiceFiscaleOPiva: X)". With nothing set it returns "elimina_args()".
      /// </summary>
      public override string ToString() {
        StringBuilder __sb = new StringBuilder("elimina_args(");
        // __first suppresses the ", " before the first listed field, so separators appear only
        // between entries.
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
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public partial class elimina_result : Thrift.Protocol.TBase
    {
      /// <summary>
      /// Backing fields for the elimina outcome. Read can fill any of them, but Write serializes at
      /// most one, chosen by the order in which it checks the flags.
      /// </summary>
      private string _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      /// <summary>
      /// One flag per outcome. More than one can be true at once if several properties are
      /// assigned, since nothing here clears the others.
      /// </summary>
      [Serializable]
      public struct Isset {
        public bool success;
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      /// <summary>
      /// The field is public, so callers can inspect or reset flags directly without touching the
      /// values.
      /// </summary>
      public Isset __isset;

      /// <summary>
      /// For elimina the success value is a plain string. Like every setter here, it marks the
      /// field present before storing, even when the value assigned is null.
      /// </summary>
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

      /// <summary>
      /// A new instance has every flag false, so Write on it emits an empty struct containing only
      /// STOP.
      /// </summary>
      public elimina_result() {
      }

      /// <summary>
      /// Reads fields until STOP and routes each one by ID. A field of the expected type fills the
      /// matching property, which also sets its flag. Wrong types and unknown IDs are skipped so
      /// the stream stays aligned for the next field.
      /// </summary>
      public void Read (Thrift.Protocol.TProtocol iprot)
      {
        // The increment and the finally-block decrement bracket the whole read, including nested
        // struct reads, so the depth is restored even if parsing throws.
        iprot.IncrementRecursionDepth();
        try
        {
          TField field;
          iprot.ReadStructBegin();
          // There is no fixed field count. The loop ends only when a STOP field arrives in the
          // input.
          while (true)
          {
            field = iprot.ReadFieldBegin();
            if (field.Type == TType.Stop) { 
              break;
            }
            // The IDs mirror Write: 0 is Success, 1 ValidationException, 2 GenericError and 3
            // AuthException. If an ID appears twice, the later value overwrites the earlier one.
            switch (field.ID)
            {
              case 0:
                // Success here must arrive as a string. A field 0 sent as a struct falls into the
                // else branch and is skipped, leaving Success and its flag untouched.
                if (field.Type == TType.String) {
                  Success = iprot.ReadString();
                } else { 
                  // Skip consumes the field's payload according to its declared type, so the next
                  // ReadFieldBegin starts at the following field header.
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == TType.Struct) {
                  // The new instance is assigned before its Read runs, so the flag is already true
                  // even if the nested Read throws partway through.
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
              // IDs not listed are skipped rather than rejected, so extra fields in the input do
              // not stop the read.
              default: 
                TProtocolUtil.Skip(iprot, field.Type);
                break;
            }
            // Called after every field, including skipped ones, to keep the begin/end calls
            // paired.
            iprot.ReadFieldEnd();
          }
          iprot.ReadStructEnd();
        }
        finally
        {
          iprot.DecrementRecursionDepth();
        }
      }

      /// <summary>
      /// Emits at most one field. The flags are checked in the order success, validationException,
      /// genericError, authException, and the first true flag wins. Example: if both
      /// ValidationException and GenericError are set, only field ID 1 is written.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          TStruct struc = new TStruct("elimina_result");
          oprot.WriteStructBegin(struc);
          // The TField is filled by whichever branch runs. If no flag is set, it is never passed
          // to the protocol.
          TField field = new TField();

          // If the success flag is true but Success is null, the inner check fails and nothing is
          // written. The else-if chain does not fall through to later flags, so the struct then
          // holds only STOP.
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
          // STOP follows the single field written, or stands alone when no branch wrote anything.
          oprot.WriteFieldStop();
          oprot.WriteStructEnd();
        }
        finally
        {
          oprot.DecrementRecursionDepth();
        }
      }

      /// <summary>
      /// Unlike Write, this lists every flagged, non-null member. A result with two outcomes set
      /// shows both, even though Write would send only the first.
      /// </summary>
      public override string ToString() {
        StringBuilder __sb = new StringBuilder("elimina_result(");
        bool __first = true;
        // The order of these checks fixes the text order: Success first, then the three errors,
        // each prefixed by its property name.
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
    public partial class aggiungiLicenza_args : Thrift.Protocol.TBase
    {
      /// <summary>
      /// Arguments for aggiungiLicenza: the token, the CodiceFiscaleOPiva string, and a Licenza
      /// struct carried as field 3.
      /// </summary>
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private string _codiceFiscaleOPiva;
      private com.solradex.anagrafe.thrift.Licenza _licenza;

      /// <summary>
      /// One flag per argument. Write and ToString test each flag on its own, so any combination
      /// can be sent.
      /// </summary>
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool codiceFiscaleOPiva;
        public bool licenza;
      }

      /// <summary>
      /// Public, so the flags can be read or cleared without going through the properties.
      /// </summary>
      public Isset __isset;

      /// <summary>
      /// Assigning null still marks the token present. Write then leaves it out because it also
      /// checks for null.
      /// </summary>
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

      /// <summary>
      /// The Licenza setter follows the same pattern. The flag becomes true on any assignment.
      /// </summary>
      public com.solradex.anagrafe.thrift.Licenza Licenza
      {
        get
        {
          return _licenza;
        }
        set
        {
          __isset.licenza = true;
          this._licenza = value;
        }
      }

      /// <summary>
      /// No defaults are set, so every property starts null and every flag false.
      /// </summary>
      public aggiungiLicenza_args() {
      }

      /// <summary>
      /// Recognizes IDs 1 (token struct), 2 (string) and 3 (Licenza struct). Anything else is
      /// skipped. Fields may arrive in any order, because each is dispatched by ID.
      /// </summary>
      public void Read (Thrift.Protocol.TProtocol iprot)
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
              // Field 1 must be a struct. If the type differs, it is skipped and SecurityToken
              // keeps whatever value and flag it already had.
              case 1:
                if (field.Type == TType.Struct) {
                  SecurityToken = new com.solradex.auth.thrift.SecurityToken();
                  SecurityToken.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                // Field 2 is read as a string only when the wire type says String. Otherwise it is
                // skipped.
                if (field.Type == TType.String) {
                  CodiceFiscaleOPiva = iprot.ReadString();
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              // Licenza is built fresh and then filled by its own Read. The setter has already
              // marked it present at that point.
              case 3:
                if (field.Type == TType.Struct) {
                  Licenza = new com.solradex.anagrafe.thrift.Licenza();
                  Licenza.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              // Unknown IDs are consumed by type and ignored.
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

      /// <summary>
      /// Unlike the result's Write, each present argument is written independently, in ID order 1,
      /// 2, 3, then STOP. Example: with SecurityToken and Licenza set but CodiceFiscaleOPiva unset,
      /// the output is field 1, field 3, STOP.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          TStruct struc = new TStruct("aggiungiLicenza_args");
          oprot.WriteStructBegin(struc);
          TField field = new TField();
          // The token goes out as a nested struct under ID 1. Its own Write is called between the
          // field begin and end markers.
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
          // Licenza is written under ID 3 with type Struct, matching what Read expects for that
          // ID.
          if (Licenza != null && __isset.licenza) {
            field.Name = "licenza";
            field.Type = TType.Struct;
            field.ID = 3;
            oprot.WriteFieldBegin(field);
            Licenza.Write(oprot);
            oprot.WriteFieldEnd();
          }
          // Ends the argument struct after however many of the three fields were written, from
          // zero to three.
          oprot.WriteFieldStop();
          oprot.WriteStructEnd();
        }
        finally
        {
          oprot.DecrementRecursionDepth();
        }
      }

      /// <summary>
      /// Example output: "aggiungiLicenza_args(CodiceFiscaleOPiva: X, Licenza: ...)" when only
      /// those two are set and non-null.
      /// </summary>
      public override string ToString() {
        StringBuilder __sb = new StringBuilder("aggiungiLicenza_args(");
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
        // Licenza is appended last. When it is the only field set, __first is still true, so no
        // leading separator appears.
        if (Licenza != null && __isset.licenza) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Licenza: ");
          __sb.Append(Licenza== null ? "<null>" : Licenza.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public partial class aggiungiLicenza_result : Thrift.Protocol.TBase
    {
      /// <summary>
      /// Here Success is a Professionista struct, so field 0 travels as a struct rather than the
      /// string used by elimina_result.
      /// </summary>
      private com.solradex.anagrafe.thrift.Professionista _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      /// <summary>
      /// The same four-flag layout as elimina_result. Only the Success type differs.
      /// </summary>
      [Serializable]
      public struct Isset {
        public bool success;
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      public Isset __isset;

      /// <summary>
      /// Assigning Success marks the flag without clearing any error flag that was set earlier.
      /// </summary>
      public com.solradex.anagrafe.thrift.Professionista Success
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

      /// <summary>
      /// A fresh result serializes as an empty struct until one outcome is assigned.
      /// </summary>
      public aggiungiLicenza_result() {
      }

      /// <summary>
      /// The same dispatch as elimina_result, except that field 0 must be a struct. A string at ID
      /// 0 is skipped.
      /// </summary>
      public void Read (Thrift.Protocol.TProtocol iprot)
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
              // A Professionista is created and filled from the stream. Its flag is set before the
              // nested Read begins.
              case 0:
                if (field.Type == TType.Struct) {
                  Success = new com.solradex.anagrafe.thrift.Professionista();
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
              // AuthException uses ID 3 in both Read and Write.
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

      /// <summary>
      /// The same single-outcome rule as elimina_result: success is checked first, then the three
      /// errors, and only the first flagged one is written.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          TStruct struc = new TStruct("aggiungiLicenza_result");
          oprot.WriteStructBegin(struc);
          TField field = new TField();

          // A flagged Success shadows any error that is also flagged. A flagged but null Success
          // yields a struct with only STOP.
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
          // Always reached after the chain, so the struct is terminated whether or not a field was
          // written.
          oprot.WriteFieldStop();
          oprot.WriteStructEnd();
        }
        finally
        {
          oprot.DecrementRecursionDepth();
        }
      }

      /// <summary>
      /// Shows all flagged, non-null outcomes in the fixed order Success, ValidationException,
      /// GenericError, AuthException.
      /// </summary>
      public override string ToString() {
        StringBuilder __sb = new StringBuilder("aggiungiLicenza_result(");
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
    public partial class leggi_args : Thrift.Protocol.TBase
    {
      /// <summary>
      /// Arguments for leggi have the same two fields and IDs as elimina_args.
      /// </summary>
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private string _codiceFiscaleOPiva;

      /// <summary>
      /// Two flags, one per argument.
      /// </summary>
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool codiceFiscaleOPiva;
      }

      /// <summary>
      /// Public flag field, which callers can reset directly.
      /// </summary>
      public Isset __isset;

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

      /// <summary>
      /// Setting CodiceFiscaleOPiva flags it even for null. Write then omits a null string despite
      /// the flag.
      /// </summary>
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

      /// <summary>
      /// Every argument starts unset.
      /// </summary>
      public leggi_args() {
      }

      /// <summary>
      /// Only IDs 1 and 2 are recognized. Any other ID, such as a Licenza-style field 3, is
      /// skipped.
      /// </summary>
      public void Read (Thrift.Protocol.TProtocol iprot)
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
              // The token must arrive as a struct. Otherwise it is skipped and the current value
              // is kept.
              case 1:
                if (field.Type == TType.Struct) {
                  SecurityToken = new com.solradex.auth.thrift.SecurityToken();
                  SecurityToken.Read(iprot);
                } else { 
                  TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              // The string at ID 2 is read only when the type matches.
              case 2:
                if (field.Type == TType.String) {
                  CodiceFiscaleOPiva = iprot.ReadString();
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

      /// <summary>
      /// Writes the token (ID 1) and the string (ID 2) when present, then STOP. With neither set,
      /// only STOP is emitted.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          TStruct struc = new TStruct("leggi_args");
          oprot.WriteStructBegin(struc);
          TField field = new TField();
          // Both the null check and the flag check must pass before the token is written.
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
          oprot.WriteFieldStop();
          oprot.WriteStructEnd();
        }
        finally
        {
          oprot.DecrementRecursionDepth();
        }
      }

      /// <summary>
      /// Produces "leggi_args(...)" with the flagged, non-null arguments separated by ", ".
      /// </summary>
      public override string ToString() {
        StringBuilder __sb = new StringBuilder("leggi_args(");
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
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    [Serializable]
    public partial class leggi_result : Thrift.Protocol.TBase
    {
      /// <summary>
      /// The outcome fields for leggi share the shape of aggiungiLicenza_result, with Success as a
      /// Professionista.
      /// </summary>
      private com.solradex.anagrafe.thrift.Professionista _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      [Serializable]
      public struct Isset {
        public bool success;
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      /// <summary>
      /// Public flags. Setting one property does not clear the others.
      /// </summary>
      public Isset __isset;

      public com.solradex.anagrafe.thrift.Professionista Success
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

      /// <summary>
      /// All outcome flags start false.
      /// </summary>
      public leggi_result() {
      }

      /// <summary>
      /// Reads IDs 0 to 3 as structs. Any type mismatch or unknown ID is skipped, and the loop ends
      /// at STOP.
      /// </summary>
      public void Read (Thrift.Protocol.TProtocol iprot)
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
              // Only a struct-typed field 0 becomes Success.
              case 0:
                if (field.Type == TType.Struct) {
                  Success = new com.solradex.anagrafe.thrift.Professionista();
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

      /// <summary>
      /// Writes only the first flagged outcome, in the order success, validationException,
      /// genericError, authException.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          TStruct struc = new TStruct("leggi_result");
          oprot.WriteStructBegin(struc);
          TField field = new TField();

          // If Success is flagged, none of the error branches is considered, even when Success
          // itself is null.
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

      /// <summary>
      /// Lists every flagged, non-null outcome, so the text can show more than Write would send.
      /// </summary>
      public override string ToString() {
        StringBuilder __sb = new StringBuilder("leggi_result(");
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
    public partial class valida_args : Thrift.Protocol.TBase
    {
      /// <summary>
      /// Arguments for valida add a Sia string alongside the token and CodiceFiscaleOPiva.
      /// </summary>
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private string _codiceFiscaleOPiva;
      private string _sia;

      /// <summary>
      /// The flags cover all three arguments, including sia.
      /// </summary>
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool codiceFiscaleOPiva;
        public bool sia;
      }

      /// <summary>
      /// Public, so each flag can be checked or cleared on its own.
      /// </summary>
      public Isset __isset;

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

      /// <summary>
      /// Assigning Sia marks it present before the value is stored, null included.
      /// </summary>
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

      /// <summary>
      /// All three arguments start null with their flags false.
      /// </summary>
      public valida_args() {
      }

    }

  }
}
