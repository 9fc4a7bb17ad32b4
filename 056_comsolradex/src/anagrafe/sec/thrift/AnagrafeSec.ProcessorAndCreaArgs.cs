/*
 * Dispatches incoming Thrift calls for the AnagrafeSec service and defines the argument and result
 * structs that carry them over the wire. Process reads a message header, looks the method name up
 * in processMap_, and hands the same protocol pair to a per-method handler. Each handler decodes
 * its args struct, ends the incoming message, calls the matching method on iface_, and writes a
 * Reply message. That reply's result struct holds either the return value or one of three declared
 * exception types. The args and result classes record which fields were assigned through an Isset
 * struct, and that flag plus a null check decides what Write emits, while Read skips unknown or
 * mistyped fields.
 */
namespace com.solradex.anagrafe.sec.thrift {
  public partial class AnagrafeSec {
    public partial class Processor : Thrift.TProcessor {
      /// <summary>
      /// Handles exactly one message per call. Returns true when a reply was written, including the
      /// error reply for an unknown name. Returns false only when an IOException escapes from any
      /// step, from reading the header to flushing the reply. Any other exception propagates to the
      /// caller unchanged.
      /// </summary>
      public bool Process(Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        try
        {
          // The header supplies the method name used for lookup and the SeqID that every reply
          // echoes back, so the client can pair each reply with its request.
          Thrift.Protocol.TMessage msg = iprot.ReadMessageBegin();
          ProcessFunction fn;
          // TryGetValue leaves fn null when the name is absent, which is the only condition the
          // branch below tests; a registered name yields a ProcessFunction that is called with the
          // same protocol pair.
          processMap_.TryGetValue(msg.Name, out fn);
          if (fn == null)
          {
            // The unread argument struct must still be consumed so the input stream stays aligned
            // for the next message; skipping it as one Struct value drops its contents without
            // decoding them.
            Thrift.Protocol.TProtocolUtil.Skip(iprot, Thrift.Protocol.TType.Struct);
            iprot.ReadMessageEnd();
            // The reply reuses the caller's method name and SeqID with message type Exception. For
            // example, a call named "foo" with SeqID 7 gets back ("foo", Exception, 7), carrying
            // an UnknownMethod error with the text Invalid method name: 'foo'.
            Thrift.TApplicationException x = new Thrift.TApplicationException (Thrift.TApplicationException.ExceptionType.UnknownMethod, "Invalid method name: '"+msg.Name+"'");
            oprot.WriteMessageBegin(new Thrift.Protocol.TMessage(msg.Name, Thrift.Protocol.TMessageType.Exception, msg.SeqID));
            x.Write(oprot);
            oprot.WriteMessageEnd();
            // Flushing pushes the error reply out before returning true; without it the bytes
            // could stay buffered in the transport.
            oprot.Transport.Flush();
            return true;
          }
          // The handler does all remaining reading, writing and flushing for this message, so
          // Process adds nothing after it returns.
          fn( msg.SeqID, iprot, oprot);
        }
        catch (System.IO.IOException)
        {
          // Returning false reports that the exchange broke off; nothing is written to oprot on
          // this path.
          return false;
        }
        // Reached after a handler returns normally or after the unknown-method reply, so true
        // always means a reply was flushed.
        return true;
      }



      /// <summary>
      /// The pattern shared by every handler below is: read the args struct, end the incoming
      /// message, then call the service method. For example, a "crea" request with SeqID 12 leads
      /// to iface_.crea(token, elemento) and a reply message ("crea", Reply, 12). Whether the call
      /// returns normally or throws one of the three caught exception types, exactly one reply is
      /// written. Any other exception leaves the method before anything is written to oprot.
      /// </summary>
      public void crea_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        crea_args args = new crea_args();
        // Read decodes fields until its Stop marker. Fields the request omits stay null with their
        // flags false, and those nulls are passed to the service method unchanged.
        args.Read(iprot);
        // The incoming message is closed before the service method runs and before any reply is
        // started.
        iprot.ReadMessageEnd();
        crea_result result = new crea_result();
        try {
          // Assigning Success also raises its flag, which gives it priority in crea_result.Write.
          // A null return still raises the flag, so the reply then carries no field at all.
          result.Success = iface_.crea(args.SecurityToken, args.Elemento);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          // The reply name matches the request name, and the SeqID is copied from the request.
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("crea", Thrift.Protocol.TMessageType.Reply, seqid)); 
          // crea_result.Write sends at most one of its four fields, chosen by flag, so the client
          // sees either the return value or a single exception.
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }



      /// <summary>
      /// Same flow as crea_Process, passing the token and CodiceFiscaleOPiva from elimina_args and
      /// returning the result in elimina_result.Success.
      /// </summary>
      public void elimina_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        elimina_args args = new elimina_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        elimina_result result = new elimina_result();
        try {
          result.Success = iface_.elimina(args.SecurityToken, args.CodiceFiscaleOPiva);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("elimina", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }



      /// <summary>
      /// Same flow, with three arguments taken from aggiungiLicenza_args: the token,
      /// CodiceFiscaleOPiva and Licenza.
      /// </summary>
      public void aggiungiLicenza_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        aggiungiLicenza_args args = new aggiungiLicenza_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        aggiungiLicenza_result result = new aggiungiLicenza_result();
        try {
          result.Success = iface_.aggiungiLicenza(args.SecurityToken, args.CodiceFiscaleOPiva, args.Licenza);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("aggiungiLicenza", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }



      /// <summary>
      /// Same flow as elimina_Process but calling leggi and replying under the name "leggi".
      /// </summary>
      public void leggi_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        leggi_args args = new leggi_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        leggi_result result = new leggi_result();
        try {
          result.Success = iface_.leggi(args.SecurityToken, args.CodiceFiscaleOPiva);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("leggi", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }



      /// <summary>
      /// Same flow, passing the token, CodiceFiscaleOPiva and Sia to valida.
      /// </summary>
      public void valida_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        valida_args args = new valida_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        valida_result result = new valida_result();
        try {
          result.Success = iface_.valida(args.SecurityToken, args.CodiceFiscaleOPiva, args.Sia);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("valida", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }



      /// <summary>
      /// Same flow, passing the token and ScadenzaIl to elencoSoggetti.
      /// </summary>
      public void elencoSoggetti_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        elencoSoggetti_args args = new elencoSoggetti_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        elencoSoggetti_result result = new elencoSoggetti_result();
        try {
          result.Success = iface_.elencoSoggetti(args.SecurityToken, args.ScadenzaIl);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("elencoSoggetti", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }



      /// <summary>
      /// Same flow with the security token as the only argument.
      /// </summary>
      public void elencoSoggettiAttiviSolbero_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        elencoSoggettiAttiviSolbero_args args = new elencoSoggettiAttiviSolbero_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        elencoSoggettiAttiviSolbero_result result = new elencoSoggettiAttiviSolbero_result();
        try {
          result.Success = iface_.elencoSoggettiAttiviSolbero(args.SecurityToken);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("elencoSoggettiAttiviSolbero", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }



      /// <summary>
      /// A token-only call like the one above, answered under the name
      /// elencoSoggettiNonAttiviSolbero.
      /// </summary>
      public void elencoSoggettiNonAttiviSolbero_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        elencoSoggettiNonAttiviSolbero_args args = new elencoSoggettiNonAttiviSolbero_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        elencoSoggettiNonAttiviSolbero_result result = new elencoSoggettiNonAttiviSolbero_result();
        try {
          result.Success = iface_.elencoSoggettiNonAttiviSolbero(args.SecurityToken);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("elencoSoggettiNonAttiviSolbero", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }



      /// <summary>
      /// Same flow with the token and a single Param field. The attivaLicenza, disattivaLicenza,
      /// eliminaAzienda and leggiAzienda handlers below take their arguments the same way.
      /// </summary>
      public void creaAzienda_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        creaAzienda_args args = new creaAzienda_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        creaAzienda_result result = new creaAzienda_result();
        try {
          result.Success = iface_.creaAzienda(args.SecurityToken, args.Param);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("creaAzienda", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }



      /// <summary>
      /// Token and Param go to attivaLicenza; the reply is named attivaLicenza.
      /// </summary>
      public void attivaLicenza_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        attivaLicenza_args args = new attivaLicenza_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        attivaLicenza_result result = new attivaLicenza_result();
        try {
          result.Success = iface_.attivaLicenza(args.SecurityToken, args.Param);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("attivaLicenza", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }



      /// <summary>
      /// Token and Param go to disattivaLicenza; the reply is named disattivaLicenza.
      /// </summary>
      public void disattivaLicenza_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        disattivaLicenza_args args = new disattivaLicenza_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        disattivaLicenza_result result = new disattivaLicenza_result();
        try {
          result.Success = iface_.disattivaLicenza(args.SecurityToken, args.Param);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("disattivaLicenza", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }



      /// <summary>
      /// Token and Param go to eliminaAzienda; the reply is named eliminaAzienda.
      /// </summary>
      public void eliminaAzienda_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        eliminaAzienda_args args = new eliminaAzienda_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        eliminaAzienda_result result = new eliminaAzienda_result();
        try {
          result.Success = iface_.eliminaAzienda(args.SecurityToken, args.Param);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("eliminaAzienda", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }



      /// <summary>
      /// Token and Param go to leggiAzienda; the reply is named leggiAzienda.
      /// </summary>
      public void leggiAzienda_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        leggiAzienda_args args = new leggiAzienda_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        leggiAzienda_result result = new leggiAzienda_result();
        try {
          result.Success = iface_.leggiAzienda(args.SecurityToken, args.Param);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("leggiAzienda", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }



      /// <summary>
      /// Same flow, passing the token and the Xml field to asXML.
      /// </summary>
      public void asXML_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        asXML_args args = new asXML_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        asXML_result result = new asXML_result();
        try {
          result.Success = iface_.asXML(args.SecurityToken, args.Xml);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("asXML", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }

      /// <summary>
      /// A token-only call answered under the name findAllActive.
      /// </summary>
      public void findAllActive_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        findAllActive_args args = new findAllActive_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        findAllActive_result result = new findAllActive_result();
        try {
          result.Success = iface_.findAllActive(args.SecurityToken);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("findAllActive", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }


      /// <summary>
      /// Unlike the other handlers, this service call's value is not used and Success is never
      /// assigned. On normal completion the result has no flag set, so Write emits an empty struct;
      /// only a caught exception adds a field to the reply.
      /// </summary>
      public void updateLastRead_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        updateLastRead_args args = new updateLastRead_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        updateLastRead_result result = new updateLastRead_result();
        try {
          iface_.updateLastRead(args.SecurityToken, args.Sia);
        } catch (com.solradex.anagrafe.thrift.ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (com.solradex.anagrafe.thrift.GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authException) {
          result.AuthException = authException;
        }
          oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("updateLastRead", Thrift.Protocol.TMessageType.Reply, seqid)); 
          result.Write(oprot);
          oprot.WriteMessageEnd();
          oprot.Transport.Flush();
      }

      /// <summary>
      /// The signature every value looked up in processMap_ has: the request SeqID plus the input
      /// and output protocols.
      /// </summary>
      protected delegate void ProcessFunction (int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot);
    }

    /// <summary>
    /// crea_args holds the two request fields for crea, each paired with a flag in __isset that its
    /// setter raises. Read fills them from the wire, and Write sends only fields that are both
    /// flagged and non-null.
    /// </summary>
    [System.Serializable]
    public class crea_args : Thrift.Protocol.TBase, Thrift.Protocol.TAbstractBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private com.solradex.anagrafe.thrift.CreaProfessionista _elemento;
      /// <summary>
      /// Assigning through the property raises the flag even for null. Assigning _securityToken
      /// directly would leave the flag false, and Write would then omit the field.
      /// </summary>
      public com.solradex.auth.thrift.SecurityToken SecurityToken {
        get {
          return _securityToken;
        }
        set {
          __isset.securityToken = true;
          this._securityToken = value;
        }
      }
      public com.solradex.anagrafe.thrift.CreaProfessionista Elemento {
        get {
          return _elemento;
        }
        set {
          __isset.elemento = true;
          this._elemento = value;
        }
      }
      /// <summary>
      /// __isset is a public struct field, so its flags can be read or cleared directly. A default
      /// instance has every flag false.
      /// </summary>
      public Isset __isset;
      [System.Serializable]
      public struct Isset {
        public bool securityToken;
        public bool elemento;
      }
      public crea_args() {
      }

      /// <summary>
      /// Reads fields until the Stop marker, matching each by numeric ID and expected type. ID 1
      /// must be a Struct for SecurityToken and ID 2 a Struct for Elemento. A known ID with the
      /// wrong type, or any other ID, is skipped; for example, a field with ID 5 of type I32 is
      /// consumed and ignored. Fields absent from the input keep their previous values and flags.
      /// </summary>
      public void Read (Thrift.Protocol.TProtocol iprot)
      {
        // Depth is raised before nested structs are read and lowered in the finally block, so the
        // count stays balanced even when a read throws.
        iprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TField field;
          iprot.ReadStructBegin();
          while (true)
          {
            field = iprot.ReadFieldBegin();
            // A Stop-typed field ends the loop; its ID is not inspected.
            if (field.Type == Thrift.Protocol.TType.Stop) { 
              break;
            }
            switch (field.ID)
            {
              case 1:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  // A fresh instance is assigned through the property before its contents are
                  // read, so the flag is set even if the nested Read then fails.
                  SecurityToken = new com.solradex.auth.thrift.SecurityToken();
                  SecurityToken.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  Elemento = new com.solradex.anagrafe.thrift.CreaProfessionista();
                  Elemento.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              default: 
                Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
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
      /// Emits fields in ID order, each only when non-null and flagged, then the Stop marker. With
      /// nothing set, the output is an empty struct, and a Read on the other side leaves both
      /// fields unset.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("crea_args");
          oprot.WriteStructBegin(struc);
          // One TField instance is reused, with Name, Type and ID all overwritten before every
          // WriteFieldBegin.
          Thrift.Protocol.TField field = new Thrift.Protocol.TField();
          if (SecurityToken != null && __isset.securityToken) {
            field.Name = "securityToken";
            field.Type = Thrift.Protocol.TType.Struct;
            field.ID = 1;
            oprot.WriteFieldBegin(field);
            SecurityToken.Write(oprot);
            oprot.WriteFieldEnd();
          }
          if (Elemento != null && __isset.elemento) {
            field.Name = "elemento";
            field.Type = Thrift.Protocol.TType.Struct;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            Elemento.Write(oprot);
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
      /// Produces text like crea_args(SecurityToken: ..., Elemento: ...), listing only fields that
      /// are flagged and non-null. __first suppresses the separator before the first listed field,
      /// so with only Elemento set the text is crea_args(Elemento: ...).
      /// </summary>
      public override string ToString() {
        System.Text.StringBuilder __sb = new System.Text.StringBuilder("crea_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        if (Elemento != null && __isset.elemento) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Elemento: ");
          __sb.Append(Elemento== null ? "<null>" : Elemento.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    /// <summary>
    /// crea_result carries the outcome of one crea call: the string return value as field ID 0 and
    /// the three exception types as IDs 1 to 3.
    /// </summary>
    [System.Serializable]
    public class crea_result : Thrift.Protocol.TBase, Thrift.Protocol.TAbstractBase
    {
      private string _success;
      private com.solradex.anagrafe.thrift.ValidationException _validationException;
      private com.solradex.anagrafe.thrift.GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authException;

      /// <summary>
      /// As in the args classes, the setter raises success even for a null string, which Write then
      /// treats as set but sends nothing for.
      /// </summary>
      public string Success {
        get {
          return _success;
        }
        set {
          __isset.success = true;
          this._success = value;
        }
      }
      public com.solradex.anagrafe.thrift.ValidationException ValidationException {
        get {
          return _validationException;
        }
        set {
          __isset.validationException = true;
          this._validationException = value;
        }
      }

      public com.solradex.anagrafe.thrift.GenericError GenericError {
        get {
          return _genericError;
        }
        set {
          __isset.genericError = true;
          this._genericError = value;
        }
      }

      public com.solradex.auth.thrift.AuthenticationException AuthException {
        get {
          return _authException;
        }
        set {
          __isset.authException = true;
          this._authException = value;
        }
      }
      /// <summary>
      /// Write uses these flags to choose the single outcome field to send; the catch blocks in
      /// crea_Process set them through the property setters.
      /// </summary>
      public Isset __isset;
      [System.Serializable]
      public struct Isset {
        public bool success;
        public bool validationException;
        public bool genericError;
        public bool authException;
      }

      public crea_result() {
      }

      /// <summary>
      /// Reads like crea_args.Read, but ID 0 holds a String read directly. If the stream contains
      /// several outcome fields, all are stored and flagged, though Write emits only one of them.
      /// </summary>
      public void Read (Thrift.Protocol.TProtocol iprot)
      {
        iprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TField field;
          iprot.ReadStructBegin();
          while (true)
          {
            field = iprot.ReadFieldBegin();
            if (field.Type == Thrift.Protocol.TType.Stop) { 
              break;
            }
            switch (field.ID)
            {
              case 0:
                if (field.Type == Thrift.Protocol.TType.String) {
                  Success = iprot.ReadString();
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  ValidationException = new com.solradex.anagrafe.thrift.ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  GenericError = new com.solradex.anagrafe.thrift.GenericError();
                  GenericError.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  AuthException = new com.solradex.auth.thrift.AuthenticationException();
                  AuthException.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              default: 
                Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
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

      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("crea_result");
          oprot.WriteStructBegin(struc);
          Thrift.Protocol.TField field = new Thrift.Protocol.TField();

          // The else-if chain writes at most one field, chosen by flag in the order Success,
          // ValidationException, GenericError, AuthException. For example, with both success and
          // genericError flagged, only Success is sent. With success flagged but Success null,
          // nothing is written, because the chain does not fall through to the later flags.
          if (this.__isset.success) {
            if (Success != null) {
              field.Name = "Success";
              field.Type = Thrift.Protocol.TType.String;
              field.ID = 0;
              oprot.WriteFieldBegin(field);
              oprot.WriteString(Success);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.validationException) {
            if (ValidationException != null) {
              field.Name = "ValidationException";
              field.Type = Thrift.Protocol.TType.Struct;
              field.ID = 1;
              oprot.WriteFieldBegin(field);
              ValidationException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.genericError) {
            if (GenericError != null) {
              field.Name = "GenericError";
              field.Type = Thrift.Protocol.TType.Struct;
              field.ID = 2;
              oprot.WriteFieldBegin(field);
              GenericError.Write(oprot);
              oprot.WriteFieldEnd();
            }
          } else if (this.__isset.authException) {
            if (AuthException != null) {
              field.Name = "AuthException";
              field.Type = Thrift.Protocol.TType.Struct;
              field.ID = 3;
              oprot.WriteFieldBegin(field);
              AuthException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          }
          // The Stop marker is written in every case, so a result with no field written is still a
          // well-formed empty struct.
          oprot.WriteFieldStop();
          oprot.WriteStructEnd();
        }
        finally
        {
          oprot.DecrementRecursionDepth();
        }
      }

      /// <summary>
      /// Unlike Write, this lists every flagged non-null field, so the text can show more than one
      /// outcome when several were set.
      /// </summary>
      public override string ToString() {
        System.Text.StringBuilder __sb = new System.Text.StringBuilder("crea_result(");
        bool __first = true;
        // Success is appended directly since it is already a string.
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


    [System.Serializable]
    public partial class elimina_args : Thrift.Protocol.TBase, Thrift.Protocol.TAbstractBase
    {
      /// <summary>
      /// elimina_args follows the same scheme as crea_args, with a string CodiceFiscaleOPiva as
      /// field 2 instead of a nested struct.
      /// </summary>
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private string _codiceFiscaleOPiva;
      public com.solradex.auth.thrift.SecurityToken SecurityToken {
        get {
          return _securityToken;
        }
        set {
          __isset.securityToken = true;
          this._securityToken = value;
        }
      }
      /// <summary>
      /// As with the token, assigning through this setter raises the codiceFiscaleOPiva flag even
      /// when the value is null.
      /// </summary>
      public string CodiceFiscaleOPiva {
        get {
          return _codiceFiscaleOPiva;
        }
        set {
          __isset.codiceFiscaleOPiva = true;
          this._codiceFiscaleOPiva = value;
        }
      }
      public Isset __isset;
      public elimina_args() {
      }

      /// <summary>
      /// Same loop as crea_args.Read, except that ID 2 must be a String and is read directly with
      /// ReadString rather than through a nested struct's Read.
      /// </summary>
      public void Read (Thrift.Protocol.TProtocol iprot)
      {
        iprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TField field;
          iprot.ReadStructBegin();
          while (true)
          {
            field = iprot.ReadFieldBegin();
            if (field.Type == Thrift.Protocol.TType.Stop) { 
              break;
            }
            switch (field.ID)
            {
              case 1:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  SecurityToken = new com.solradex.auth.thrift.SecurityToken();
                  SecurityToken.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                // A field 2 sent with any other type is skipped, leaving CodiceFiscaleOPiva and
                // its flag unchanged.
                if (field.Type == Thrift.Protocol.TType.String) {
                  CodiceFiscaleOPiva = iprot.ReadString();
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              default: 
                Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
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
    }

  }
}
