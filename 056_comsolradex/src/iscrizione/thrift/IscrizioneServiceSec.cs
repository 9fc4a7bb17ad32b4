/*
 * Carries six remote operations over Apache Thrift protocols, with a client stub and a server
 * dispatcher that must agree on method names and field IDs. On the caller's side, Client writes a
 * Call message holding an _args struct, flushes it, then reads the reply into a _result struct. It
 * returns the success value or rethrows the error the reply carried. On the serving side,
 * Processor reads the message name, looks up a handler in its dictionary, reads the matching
 * _args, and calls the Iface implementation. It stores any declared exception in the _result and
 * writes a Reply with the caller's sequence id. Every struct marks fields through __isset flags,
 * skips unknown field IDs when reading, and writes only fields that are both flagged and non-null.
 */
using System;
using System.IO;

namespace com.solradex.iscrizione.thrift{

  /// <summary>
  /// The outer class holds no state of its own and only groups the interface, the client, the
  /// processor and the per-call structs. Its nested names are what both ends of a connection share,
  /// so renaming a method or a struct here changes the wire format.
  /// </summary>
  public class IscrizioneServiceSec {
    /// <summary>
    /// Implemented by Client and by the handler handed to Processor. All operations except health
    /// take a SecurityToken first. On the server, the declared ValidationException, GenericError
    /// and AuthenticationException thrown by an implementation travel back to the caller rather
    /// than aborting the connection.
    /// </summary>
    public interface Iface {
      /// <summary>
      /// health takes no token, and its processor catches nothing. Any exception an implementation
      /// throws here escapes Processor.Process with no reply written.
      /// </summary>
      string health();

      /// <summary>
      /// The only operation besides health whose success value is a plain string rather than a
      /// struct; the xml argument travels as field 2 of asXML_args.
      /// </summary>
      string asXML(com.solradex.auth.thrift.SecurityToken securityToken, string xml);

      EsitoRegistrazione registraUtente(com.solradex.auth.thrift.SecurityToken securityToken, RegistraUtente utente);

      EsitoInserimento inserisciAzienda(com.solradex.auth.thrift.SecurityToken securityToken, InserisciAzienda azienda);

      StatoUtente richiediStato(com.solradex.auth.thrift.SecurityToken securityToken, RichiediStato richiediStato);

      ContrattoSOLBERO richiediUrlSOLBERO(com.solradex.auth.thrift.SecurityToken securityToken, RichiediContrattoSOLBERO richiediContratto);

    }

    /// <summary>
    /// Blocking stub: each public call writes one request and then waits on the input protocol for
    /// the next message. Calls on one Client therefore have to run one at a time. When the send_
    /// and recv_ halves are called separately, each send must be followed by its own recv before
    /// the next send.
    /// </summary>
    public class Client : IDisposable, IscrizioneServiceSec.Iface {
      /// <summary>
      /// Uses one protocol object for both directions, the usual case for a single socket-style
      /// transport. Both fields then refer to the same instance.
      /// </summary>
      public Client(Thrift.Protocol.TProtocol prot) : this(prot, prot)
      {
      }

      /// <summary>
      /// Stores the two protocols without checks. A null protocol is only noticed on the first send
      /// or receive, and Dispose skips it.
      /// </summary>
      public Client(Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        iprot_ = iprot;
        oprot_ = oprot;
      }

      /// <summary>
      /// Read side: every recv_ method consumes exactly one message from it.
      /// </summary>
      protected Thrift.Protocol.TProtocol iprot_;
      /// <summary>
      /// Write side: every send_ method writes one complete message to it and flushes its
      /// transport.
      /// </summary>
      protected Thrift.Protocol.TProtocol oprot_;
      /// <summary>
      /// Written into the header of every Call message. The recv_ methods never compare the reply's
      /// SeqID with it, so replies are paired with requests purely by arrival order.
      /// </summary>
      protected int seqid_;

      /// <summary>
      /// Exposes the read protocol, for example so a caller can reach its Transport to open or
      /// close it.
      /// </summary>
      public Thrift.Protocol.TProtocol InputProtocol
      {
        get { return iprot_; }
      }
      public Thrift.Protocol.TProtocol OutputProtocol
      {
        get { return oprot_; }
      }


      #region " IDisposable Support "
      /// <summary>
      /// Set once disposal has run, so repeated Dispose calls do not dispose the protocols again.
      /// </summary>
      private bool _IsDisposed;

      // IDisposable
      public void Dispose()
      {
        // Takes the managed path, so both protocols are disposed on the first call.
        Dispose(true);
      }
      

      /// <summary>
      /// Standard dispose pattern: protocols are released only when disposing is true. _IsDisposed
      /// is set in either case, so after Dispose(false) a later Dispose(true) does nothing.
      /// </summary>
      protected virtual void Dispose(bool disposing)
      {
        if (!_IsDisposed)
        {
          if (disposing)
          {
            // The null checks let a Client built with a null protocol still be disposed without a
            // NullReferenceException.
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


      
      /// <summary>
      /// Full round trip for the health probe: the request is sent and flushed before the call
      /// blocks reading the reply.
      /// </summary>
      public string health()
      {
        send_health();
        return recv_health();
      }
      

      public void send_health()
      {
        // The message name must equal a key in Processor.processMap_, or the server answers with
        // an UnknownMethod exception instead of a reply.
        oprot_.WriteMessageBegin(new Thrift.Protocol.TMessage("health", Thrift.Protocol.TMessageType.Call, seqid_));
        // health has no arguments, but an empty struct is still written so the server's
        // health_args.Read finds the stop marker it expects.
        health_args args = new health_args();
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        // Without the flush a buffered transport may hold the request, and the following recv
        // would wait for a reply that is never produced.
        oprot_.Transport.Flush();
      }
      

      /// <summary>
      /// Reads one message and chooses among three outcomes. An Exception-type message becomes a
      /// thrown TApplicationException. A reply with field 0 returns its string. Anything else
      /// throws MissingResult.
      /// </summary>
      public string recv_health()
      {
        Thrift.Protocol.TMessage msg = iprot_.ReadMessageBegin();
        if (msg.Type == Thrift.Protocol.TMessageType.Exception) {
          // Raised when the server wrote an Exception message, for instance UnknownMethod if the
          // server's dispatcher has no "health" entry.
          Thrift.TApplicationException x = Thrift.TApplicationException.Read(iprot_);
          // The message is finished before throwing, so the input protocol is already past this
          // message and the next call can read its own reply.
          iprot_.ReadMessageEnd();
          throw x;
        }
        health_result result = new health_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        // Presence is taken from the flag, not from null. The server omits a null string when
        // writing, so a handler that returned null lands in the MissingResult throw below.
        if (result.__isset.success) {
          return result.Success;
        }
        // The reply held no known field, for example an empty struct or one whose field 0 arrived
        // with a type other than String and was skipped.
        throw new Thrift.TApplicationException(Thrift.TApplicationException.ExceptionType.MissingResult, "health failed: unknown result");
      }
      
      
      /// <summary>
      /// Synchronous asXML call; the token and the xml string are sent as fields 1 and 2 of
      /// asXML_args.
      /// </summary>
      public string asXML(com.solradex.auth.thrift.SecurityToken securityToken, string xml)
      {
        send_asXML(securityToken, xml);
        return recv_asXML();
      }
      

      /// <summary>
      /// A null securityToken or xml is not sent at all, because asXML_args.Write omits null
      /// fields. The server then receives the argument as null.
      /// </summary>
      public void send_asXML(com.solradex.auth.thrift.SecurityToken securityToken, string xml)
      {
        oprot_.WriteMessageBegin(new Thrift.Protocol.TMessage("asXML", Thrift.Protocol.TMessageType.Call, seqid_));
        asXML_args args = new asXML_args();
        // Assigning through the property also sets the matching __isset flag, which Write requires
        // before it emits the field.
        args.SecurityToken = securityToken;
        args.Xml = xml;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }
      

      /// <summary>
      /// Same framing as recv_health, but after the success check it looks for the three declared
      /// errors in a fixed order. The first one flagged is thrown as the caller-visible exception.
      /// </summary>
      public string recv_asXML()
      {
        Thrift.Protocol.TMessage msg = iprot_.ReadMessageBegin();
        if (msg.Type == Thrift.Protocol.TMessageType.Exception) {
          Thrift.TApplicationException x = Thrift.TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        asXML_result result = new asXML_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        // A success string, even an empty one, takes priority over any error flags that might also
        // be set.
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          // The deserialized exception object itself is thrown, so callers can catch
          // ValidationException by type as if the server had thrown it locally.
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authenticationException) {
          throw result.AuthenticationException;
        }
        // Also reached when the server's handler returned null, since asXML_result.Write then
        // writes no field at all.
        throw new Thrift.TApplicationException(Thrift.TApplicationException.ExceptionType.MissingResult, "asXML failed: unknown result");
      }
      
      
      /// <summary>
      /// Synchronous call returning an EsitoRegistrazione. It blocks until the matching reply has
      /// been read or an exception is thrown.
      /// </summary>
      public EsitoRegistrazione registraUtente(com.solradex.auth.thrift.SecurityToken securityToken, RegistraUtente utente)
      {
        send_registraUtente(securityToken, utente);
        return recv_registraUtente();
      }
      

      /// <summary>
      /// Builds registraUtente_args with the token as field 1 and the RegistraUtente as field 2. It
      /// writes the struct between the message header and end, then flushes.
      /// </summary>
      public void send_registraUtente(com.solradex.auth.thrift.SecurityToken securityToken, RegistraUtente utente)
      {
        // The same seqid_ value goes into every request. The server copies it into its reply, but
        // this client does not check it.
        oprot_.WriteMessageBegin(new Thrift.Protocol.TMessage("registraUtente", Thrift.Protocol.TMessageType.Call, seqid_));
        registraUtente_args args = new registraUtente_args();
        args.SecurityToken = securityToken;
        args.Utente = utente;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }
      

      /// <summary>
      /// Interprets the reply in four steps. A transport-level Exception message throws
      /// TApplicationException. A success struct is returned. A declared error is rethrown.
      /// Otherwise MissingResult is thrown.
      /// </summary>
      public EsitoRegistrazione recv_registraUtente()
      {
        Thrift.Protocol.TMessage msg = iprot_.ReadMessageBegin();
        if (msg.Type == Thrift.Protocol.TMessageType.Exception) {
          Thrift.TApplicationException x = Thrift.TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        registraUtente_result result = new registraUtente_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        // For a struct result, the flag is set only when field 0 arrived with type Struct; any
        // other type for field 0 is skipped during Read.
        if (result.__isset.success) {
          return result.Success;
        }
        // Checked only after success, so if a malformed reply carried both a result and an error,
        // the result wins.
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authenticationException) {
          throw result.AuthenticationException;
        }
        // The message names the operation, which helps tell which call came back empty when
        // several share one connection.
        throw new Thrift.TApplicationException(Thrift.TApplicationException.ExceptionType.MissingResult, "registraUtente failed: unknown result");
      }
      
      
      /// <summary>
      /// Synchronous call returning EsitoInserimento for the given InserisciAzienda payload.
      /// </summary>
      public EsitoInserimento inserisciAzienda(com.solradex.auth.thrift.SecurityToken securityToken, InserisciAzienda azienda)
      {
        send_inserisciAzienda(securityToken, azienda);
        return recv_inserisciAzienda();
      }
      

      /// <summary>
      /// The InserisciAzienda goes as field 2, the ID the server's inserisciAzienda_args.Read
      /// expects for it.
      /// </summary>
      public void send_inserisciAzienda(com.solradex.auth.thrift.SecurityToken securityToken, InserisciAzienda azienda)
      {
        oprot_.WriteMessageBegin(new Thrift.Protocol.TMessage("inserisciAzienda", Thrift.Protocol.TMessageType.Call, seqid_));
        inserisciAzienda_args args = new inserisciAzienda_args();
        args.SecurityToken = securityToken;
        args.Azienda = azienda;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        // Flushes so that the whole request reaches the server before recv_inserisciAzienda starts
        // blocking.
        oprot_.Transport.Flush();
      }
      

      /// <summary>
      /// Reads the reply for the most recent send_inserisciAzienda. Calling it without a preceding
      /// send blocks until some message arrives and may consume a reply meant for another call.
      /// </summary>
      public EsitoInserimento recv_inserisciAzienda()
      {
        Thrift.Protocol.TMessage msg = iprot_.ReadMessageBegin();
        if (msg.Type == Thrift.Protocol.TMessageType.Exception) {
          Thrift.TApplicationException x = Thrift.TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        inserisciAzienda_result result = new inserisciAzienda_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        // A returned EsitoInserimento means the server handler completed without throwing one of
        // the three declared exceptions.
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        // GenericError is checked after ValidationException and before AuthenticationException;
        // the server writes at most one of them, so the order only matters for malformed replies.
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authenticationException) {
          throw result.AuthenticationException;
        }
        throw new Thrift.TApplicationException(Thrift.TApplicationException.ExceptionType.MissingResult, "inserisciAzienda failed: unknown result");
      }
      
      
      /// <summary>
      /// Synchronous status query: sends the RichiediStato request and returns the StatoUtente read
      /// back.
      /// </summary>
      public StatoUtente richiediStato(com.solradex.auth.thrift.SecurityToken securityToken, RichiediStato richiediStato)
      {
        send_richiediStato(securityToken, richiediStato);
        return recv_richiediStato();
      }
      

      /// <summary>
      /// The parameter shares its name with the RichiediStato type; the args property of the same
      /// name is field 2 on the wire.
      /// </summary>
      public void send_richiediStato(com.solradex.auth.thrift.SecurityToken securityToken, RichiediStato richiediStato)
      {
        oprot_.WriteMessageBegin(new Thrift.Protocol.TMessage("richiediStato", Thrift.Protocol.TMessageType.Call, seqid_));
        richiediStato_args args = new richiediStato_args();
        args.SecurityToken = securityToken;
        args.RichiediStato = richiediStato;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }
      

      /// <summary>
      /// Reads the reply for the last send_richiediStato. Reply framing and error mapping match the
      /// other recv_ methods.
      /// </summary>
      public StatoUtente recv_richiediStato()
      {
        Thrift.Protocol.TMessage msg = iprot_.ReadMessageBegin();
        if (msg.Type == Thrift.Protocol.TMessageType.Exception) {
          Thrift.TApplicationException x = Thrift.TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        richiediStato_result result = new richiediStato_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        // Returns the StatoUtente instance built by richiediStato_result.Read, allocated fresh for
        // this reply.
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authenticationException) {
          throw result.AuthenticationException;
        }
        // Thrown for a reply without any known field, including the case where the handler
        // returned null.
        throw new Thrift.TApplicationException(Thrift.TApplicationException.ExceptionType.MissingResult, "richiediStato failed: unknown result");
      }
      
      
      /// <summary>
      /// Synchronous call returning a ContrattoSOLBERO for the given RichiediContrattoSOLBERO
      /// request.
      /// </summary>
      public ContrattoSOLBERO richiediUrlSOLBERO(com.solradex.auth.thrift.SecurityToken securityToken, RichiediContrattoSOLBERO richiediContratto)
      {
        send_richiediUrlSOLBERO(securityToken, richiediContratto);
        return recv_richiediUrlSOLBERO();
      }
      

      /// <summary>
      /// Request names and field IDs here must stay aligned with richiediUrlSOLBERO_args.Read and
      /// the processor's map key.
      /// </summary>
      public void send_richiediUrlSOLBERO(com.solradex.auth.thrift.SecurityToken securityToken, RichiediContrattoSOLBERO richiediContratto)
      {
        oprot_.WriteMessageBegin(new Thrift.Protocol.TMessage("richiediUrlSOLBERO", Thrift.Protocol.TMessageType.Call, seqid_));
        richiediUrlSOLBERO_args args = new richiediUrlSOLBERO_args();
        args.SecurityToken = securityToken;
        args.RichiediContratto = richiediContratto;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }
      

      /// <summary>
      /// Reads the reply to the most recent send_richiediUrlSOLBERO.
      /// </summary>
      public ContrattoSOLBERO recv_richiediUrlSOLBERO()
      {
        // A message of type Exception comes from the server's dispatcher or transport layer, not
        // from the service's own declared errors.
        Thrift.Protocol.TMessage msg = iprot_.ReadMessageBegin();
        if (msg.Type == Thrift.Protocol.TMessageType.Exception) {
          Thrift.TApplicationException x = Thrift.TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        richiediUrlSOLBERO_result result = new richiediUrlSOLBERO_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        // On success the ContrattoSOLBERO built during Read is returned.
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authenticationException) {
          throw result.AuthenticationException;
        }
        // Reached when the reply carried no field, including a null ContrattoSOLBERO from the
        // server.
        throw new Thrift.TApplicationException(Thrift.TApplicationException.ExceptionType.MissingResult, "richiediUrlSOLBERO failed: unknown result");
      }

    }
    /// <summary>
    /// Server-side dispatcher: the constructor builds a name-to-handler table, and each Process
    /// call serves exactly one incoming message. A server loop therefore calls Process repeatedly
    /// on a connection until it returns false or throws.
    /// </summary>
    public class Processor : Thrift.TProcessor {
      /// <summary>
      /// Every handler in the table shares the single Iface instance passed here. Concurrent
      /// Process calls on different connections would call that one object at the same time.
      /// </summary>
      public Processor(Iface iface)
      {
        iface_ = iface;
        // Keys must match the names the Client writes in WriteMessageBegin; "health" here pairs
        // with send_health.
        processMap_["health"] = health_Process;
        processMap_["asXML"] = asXML_Process;
        processMap_["registraUtente"] = registraUtente_Process;
        processMap_["inserisciAzienda"] = inserisciAzienda_Process;
        processMap_["richiediStato"] = richiediStato_Process;
        // All six Iface operations are registered, so only a name outside these six takes the
        // UnknownMethod path.
        processMap_["richiediUrlSOLBERO"] = richiediUrlSOLBERO_Process;
      }

      /// <summary>
      /// Handler signature: the incoming seqid is passed through so each reply header can echo it
      /// to the caller.
      /// </summary>
      protected delegate void ProcessFunction(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot);
      /// <summary>
      /// Handler that receives the decoded arguments; its return values and declared exceptions
      /// become reply contents.
      /// </summary>
      private Iface iface_;
      /// <summary>
      /// Filled in the constructor. It is protected, so a subclass can add or replace handlers
      /// before Process is called.
      /// </summary>
      protected System.Collections.Generic.Dictionary<string, ProcessFunction> processMap_ = new System.Collections.Generic.Dictionary<string, ProcessFunction>();

      /// <summary>
      /// Reads a message header and dispatches by name. Returns true after a reply or an
      /// UnknownMethod answer has been written, and false when an IOException occurs. Any other
      /// exception propagates to the caller.
      /// </summary>
      public bool Process(Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        try
        {
          Thrift.Protocol.TMessage msg = iprot.ReadMessageBegin();
          ProcessFunction fn;
          // TryGetValue leaves fn null for an unregistered name, which selects the error branch
          // below.
          processMap_.TryGetValue(msg.Name, out fn);
          if (fn == null) {
            // The unknown call's arguments are skipped as one struct so that the input stays
            // positioned at the start of the next message.
            Thrift.Protocol.TProtocolUtil.Skip(iprot, Thrift.Protocol.TType.Struct);
            iprot.ReadMessageEnd();
            // For example, a request named "foo" gets an Exception message named "foo" carrying
            // UnknownMethod and the text "Invalid method name: 'foo'".
            Thrift.TApplicationException x = new Thrift.TApplicationException (Thrift.TApplicationException.ExceptionType.UnknownMethod, "Invalid method name: '" + msg.Name + "'");
            // The reply reuses the request's name and SeqID so the caller can relate the error to
            // its request.
            oprot.WriteMessageBegin(new Thrift.Protocol.TMessage(msg.Name, Thrift.Protocol.TMessageType.Exception, msg.SeqID));
            x.Write(oprot);
            oprot.WriteMessageEnd();
            oprot.Transport.Flush();
            // An unknown method is treated as served, so the connection stays open for further
            // messages.
            return true;
          }
          // The handler reads the rest of the message, invokes the service and writes the reply
          // itself. Process adds nothing afterwards.
          fn(msg.SeqID, iprot, oprot);
        }
        catch (IOException)
        {
          // I/O failures end serving on this connection. A caller that sees false should stop
          // calling Process with these protocols.
          return false;
        }
        return true;
      }

      /// <summary>
      /// Decodes the empty argument struct and writes the handler's string as field 0 of the reply.
      /// It has no catch, so an exception from health leaves the caller with no reply at all.
      /// </summary>
      public void health_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        health_args args = new health_args();
        args.Read(iprot);
        // The request message is finished before the handler runs, so nothing of the request
        // remains unread if the handler throws.
        iprot.ReadMessageEnd();
        health_result result = new health_result();
        // A null from the handler sets the success flag, but health_result.Write skips null, so
        // the client sees an empty reply and throws MissingResult.
        result.Success = iface_.health();
        // Message type Reply tells recv_health to decode a health_result rather than a
        // TApplicationException.
        oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("health", Thrift.Protocol.TMessageType.Reply, seqid)); 
        result.Write(oprot);
        oprot.WriteMessageEnd();
        oprot.Transport.Flush();
      }

      /// <summary>
      /// Reads asXML_args, calls the handler, and records either its string or one of the three
      /// declared exceptions in asXML_result. Undeclared exceptions propagate out of Process
      /// without a reply.
      /// </summary>
      public void asXML_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        asXML_args args = new asXML_args();
        args.Read(iprot);
        // Finishing the request message here keeps the input aligned even if the handler below
        // throws an exception that is not caught.
        iprot.ReadMessageEnd();
        asXML_result result = new asXML_result();
        try {
          // Missing arguments reach the handler as null: a field absent from the request leaves
          // its property unset.
          result.Success = iface_.asXML(args.SecurityToken, args.Xml);
        } catch (ValidationException validationException) {
          // Storing the exception marks its __isset flag, so asXML_result.Write sends it as field
          // 1 and the client rethrows it.
          result.ValidationException = validationException;
        } catch (GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authenticationException) {
          result.AuthenticationException = authenticationException;
        }
        // A reply is written after the handler returns normally or after one of the three declared
        // exceptions was caught.
        oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("asXML", Thrift.Protocol.TMessageType.Reply, seqid)); 
        result.Write(oprot);
        oprot.WriteMessageEnd();
        oprot.Transport.Flush();
      }

      /// <summary>
      /// Decodes the token and RegistraUtente, invokes registraUtente, and answers with either the
      /// EsitoRegistrazione or a declared error in registraUtente_result.
      /// </summary>
      public void registraUtente_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        registraUtente_args args = new registraUtente_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        registraUtente_result result = new registraUtente_result();
        try {
          // If the handler throws a declared exception, Success is never assigned, leaving its
          // flag false so Write can reach the error branches.
          result.Success = iface_.registraUtente(args.SecurityToken, args.Utente);
        } catch (ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (GenericError genericError) {
          // GenericError is field 2 of the reply; the client rethrows it after ruling out success
          // and ValidationException.
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authenticationException) {
          result.AuthenticationException = authenticationException;
        }
        // The echoed seqid is the one Process read from the request header.
        oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("registraUtente", Thrift.Protocol.TMessageType.Reply, seqid)); 
        result.Write(oprot);
        oprot.WriteMessageEnd();
        oprot.Transport.Flush();
      }

      /// <summary>
      /// Decodes InserisciAzienda as field 2, invokes inserisciAzienda, and replies with
      /// EsitoInserimento or a declared error.
      /// </summary>
      public void inserisciAzienda_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        inserisciAzienda_args args = new inserisciAzienda_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        inserisciAzienda_result result = new inserisciAzienda_result();
        try {
          // Only one result field is ever assigned per call here, because a throw skips the
          // Success assignment and only one catch clause runs.
          result.Success = iface_.inserisciAzienda(args.SecurityToken, args.Azienda);
        } catch (ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authenticationException) {
          // AuthenticationException comes from the auth namespace and is written as reply field 3.
          result.AuthenticationException = authenticationException;
        }
        // Each handler writes its own message name; it must equal the one in the client's recv
        // check chain only by convention, since recv_ does not read msg.Name.
        oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("inserisciAzienda", Thrift.Protocol.TMessageType.Reply, seqid)); 
        result.Write(oprot);
        oprot.WriteMessageEnd();
        oprot.Transport.Flush();
      }

      /// <summary>
      /// Decodes RichiediStato, invokes richiediStato, and replies with a StatoUtente or a declared
      /// error.
      /// </summary>
      public void richiediStato_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        richiediStato_args args = new richiediStato_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        richiediStato_result result = new richiediStato_result();
        try {
          // The argument property and the interface method share the RichiediStato name; here it
          // carries the decoded field 2 struct.
          result.Success = iface_.richiediStato(args.SecurityToken, args.RichiediStato);
        } catch (ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authenticationException) {
          result.AuthenticationException = authenticationException;
        }
        // Reply framing is identical to the other operations so the client's recv_richiediStato
        // can decode it with richiediStato_result.
        oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("richiediStato", Thrift.Protocol.TMessageType.Reply, seqid)); 
        result.Write(oprot);
        oprot.WriteMessageEnd();
        oprot.Transport.Flush();
      }

      /// <summary>
      /// Decodes the contract request, invokes richiediUrlSOLBERO, and replies with a
      /// ContrattoSOLBERO or a declared error.
      /// </summary>
      public void richiediUrlSOLBERO_Process(int seqid, Thrift.Protocol.TProtocol iprot, Thrift.Protocol.TProtocol oprot)
      {
        richiediUrlSOLBERO_args args = new richiediUrlSOLBERO_args();
        args.Read(iprot);
        iprot.ReadMessageEnd();
        richiediUrlSOLBERO_result result = new richiediUrlSOLBERO_result();
        try {
          // A null ContrattoSOLBERO from the handler is flagged but dropped by Write, which
          // produces the empty reply the client reports as MissingResult.
          result.Success = iface_.richiediUrlSOLBERO(args.SecurityToken, args.RichiediContratto);
        } catch (ValidationException validationException) {
          result.ValidationException = validationException;
        } catch (GenericError genericError) {
          result.GenericError = genericError;
        } catch (com.solradex.auth.thrift.AuthenticationException authenticationException) {
          result.AuthenticationException = authenticationException;
        }
        // Flushing ends the call; the Processor then returns true and can serve the next message.
        oprot.WriteMessageBegin(new Thrift.Protocol.TMessage("richiediUrlSOLBERO", Thrift.Protocol.TMessageType.Reply, seqid)); 
        result.Write(oprot);
        oprot.WriteMessageEnd();
        oprot.Transport.Flush();
      }

    }


    /// <summary>
    /// Argument struct for health. It has no fields, yet still takes part in the message framing on
    /// both ends.
    /// </summary>
    [Serializable]
    public class health_args : Thrift.Protocol.TBase
    {

      public health_args() {
      }

      /// <summary>
      /// Consumes the struct up to its stop marker and skips every field, so extra fields a caller
      /// might send are tolerated and ignored.
      /// </summary>
      public void Read (Thrift.Protocol.TProtocol iprot)
      {
        // Raises the protocol's nesting counter; the decrement in finally restores it even when
        // reading throws.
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
              default: 
                // Skipping by the field's declared type consumes exactly its bytes, keeping the
                // stream aligned on the next field header.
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
      /// Writes a struct with no fields: begin, stop marker, end.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("health_args");
          oprot.WriteStructBegin(struc);
          oprot.WriteFieldStop();
          oprot.WriteStructEnd();
        }
        finally
        {
          oprot.DecrementRecursionDepth();
        }
      }

      /// <summary>
      /// Always yields "health_args()" since there is nothing to list.
      /// </summary>
      public override string ToString() {
        System.Text.StringBuilder __sb = new System.Text.StringBuilder("health_args(");
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    /// <summary>
    /// Reply struct for health: field 0 holds the string result, and there are no error fields.
    /// </summary>
    [Serializable]
    public class health_result : Thrift.Protocol.TBase
    {
      /// <summary>
      /// Backing value for Success. Null is a legal value in memory but is never written to the
      /// wire.
      /// </summary>
      private string _success;

      /// <summary>
      /// Presence flags kept apart from the values so "set to null" and "never set" can be told
      /// apart; the client tests these flags rather than null.
      /// </summary>
      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool success;
      }

      public string Success
      {
        get
        {
          return _success;
        }
        set
        {
          // The setter flags the field even when assigned null, which is how the Processor's null
          // result is marked.
          __isset.success = true;
          this._success = value;
        }
      }

      public health_result() {
      }

      /// <summary>
      /// Looks for field 0 with type String. A field 0 of another type, or any other ID, is skipped
      /// and leaves the flag false.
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
                  // Assigning through the property sets __isset.success, which recv_health then
                  // uses to decide between return and MissingResult.
                  Success = iprot.ReadString();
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
          Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("health_result");
          oprot.WriteStructBegin(struc);
          Thrift.Protocol.TField field = new Thrift.Protocol.TField();

          // Requires both the flag and a non-null value, so a flagged null produces a reply
          // containing only the stop marker.
          if (this.__isset.success && Success != null) {
            field.Name = "Success";
            field.Type = Thrift.Protocol.TType.String;
            field.ID = 0;
            oprot.WriteFieldBegin(field);
            oprot.WriteString(Success);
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
      /// Lists Success only when it is set and non-null. For Success "ok" the text is
      /// "health_result(Success: ok)"; otherwise it is "health_result()".
      /// </summary>
      public override string ToString() {
        System.Text.StringBuilder __sb = new System.Text.StringBuilder("health_result(");
        bool __first = true;
        if (Success != null && __isset.success) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("Success: ");
          __sb.Append(Success);
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    /// <summary>
    /// Argument struct for asXML: field 1 is a SecurityToken struct, field 2 the xml string.
    /// </summary>
    [Serializable]
    public class asXML_args : Thrift.Protocol.TBase
    {
      /// <summary>
      /// Stays null until assigned by the client or found in incoming data; Read allocates a new
      /// token per message.
      /// </summary>
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private string _xml;

      /// <summary>
      /// Public flags that Write and ToString check together with null; Read sets them only through
      /// the property setters.
      /// </summary>
      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool xml;
      }

      public com.solradex.auth.thrift.SecurityToken SecurityToken
      {
        get
        {
          return _securityToken;
        }
        set
        {
          // Flagged before the value is stored, even for null; Write still omits a null token.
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

      /// <summary>
      /// All flags start false, so a freshly built instance writes nothing but the stop marker.
      /// </summary>
      public asXML_args() {
      }

      /// <summary>
      /// Decodes by field ID. For ID 1 with type Struct a SecurityToken is built, and for ID 2 with
      /// type String the xml is read. Mismatched types and unknown IDs are skipped, so their
      /// properties stay null and unflagged.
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
                  // The token object is assigned and flagged before its contents are read, so if
                  // its Read throws, this struct holds a partly filled token.
                  SecurityToken = new com.solradex.auth.thrift.SecurityToken();
                  SecurityToken.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == Thrift.Protocol.TType.String) {
                  // A repeated field 2 in the same struct overwrites the earlier value; the last
                  // occurrence wins.
                  Xml = iprot.ReadString();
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
      /// Writes each field independently, in ID order. A field is written only if it is both
      /// flagged and non-null, so a null argument never appears on the wire.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("asXML_args");
          oprot.WriteStructBegin(struc);
          // One TField instance is reused for every field; its name, type and ID are overwritten
          // before each WriteFieldBegin.
          Thrift.Protocol.TField field = new Thrift.Protocol.TField();
          if (SecurityToken != null && __isset.securityToken) {
            field.Name = "securityToken";
            field.Type = Thrift.Protocol.TType.Struct;
            field.ID = 1;
            oprot.WriteFieldBegin(field);
            SecurityToken.Write(oprot);
            oprot.WriteFieldEnd();
          }
          if (Xml != null && __isset.xml) {
            field.Name = "xml";
            field.Type = Thrift.Protocol.TType.String;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            // The xml text travels as a Thrift string, whose encoding is decided by the protocol
            // in use.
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

      /// <summary>
      /// __first inserts ", " only between entries. With both fields set the text is
      /// "asXML_args(SecurityToken: …, Xml: …)"; with neither it is "asXML_args()".
      /// </summary>
      public override string ToString() {
        System.Text.StringBuilder __sb = new System.Text.StringBuilder("asXML_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          // The null test inside is already guaranteed by the enclosing condition; the token's own
          // ToString supplies its text.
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


    /// <summary>
    /// Reply struct for asXML: field 0 is the success string, fields 1 to 3 the declared errors.
    /// Normally exactly one is present.
    /// </summary>
    [Serializable]
    public class asXML_result : Thrift.Protocol.TBase
    {
      private string _success;
      /// <summary>
      /// Holds the ValidationException either caught by the Processor or decoded by Read for the
      /// client to throw.
      /// </summary>
      private ValidationException _validationException;
      private GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authenticationException;

      /// <summary>
      /// One flag per field; recv_asXML walks them in order success, validation, generic,
      /// authentication.
      /// </summary>
      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool success;
        public bool validationException;
        public bool genericError;
        public bool authenticationException;
      }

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

      /// <summary>
      /// Setting this flags the field even if success is also flagged; Write would then still send
      /// only success.
      /// </summary>
      public ValidationException ValidationException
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

      public com.solradex.auth.thrift.AuthenticationException AuthenticationException
      {
        get
        {
          return _authenticationException;
        }
        set
        {
          __isset.authenticationException = true;
          this._authenticationException = value;
        }
      }

      public asXML_result() {
      }

      /// <summary>
      /// Accepts any combination of fields 0 to 3 and flags each one found with the right type. A
      /// later duplicate of an ID replaces the earlier value.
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
                  // Exception fields are rebuilt as fresh objects each time, so the instance the
                  // client throws was created during this Read.
                  ValidationException = new ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  GenericError = new GenericError();
                  GenericError.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  AuthenticationException = new com.solradex.auth.thrift.AuthenticationException();
                  AuthenticationException.Read(iprot);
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
      /// Writes at most one field, chosen by an else-if chain in the order success, validation,
      /// generic, authentication. If success is flagged but null, nothing is written even when an
      /// error flag is also set.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("asXML_result");
          oprot.WriteStructBegin(struc);
          Thrift.Protocol.TField field = new Thrift.Protocol.TField();

          // The flag test comes before the null test. This keeps the chain from falling through to
          // an error when a null success was deliberately stored.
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
          } else if (this.__isset.authenticationException) {
            if (AuthenticationException != null) {
              field.Name = "AuthenticationException";
              field.Type = Thrift.Protocol.TType.Struct;
              field.ID = 3;
              oprot.WriteFieldBegin(field);
              AuthenticationException.Write(oprot);
              oprot.WriteFieldEnd();
            }
          }
          // The stop marker is always written, so even an empty reply is a well-formed struct that
          // the client decodes without error.
          oprot.WriteFieldStop();
          oprot.WriteStructEnd();
        }
        finally
        {
          oprot.DecrementRecursionDepth();
        }
      }

      /// <summary>
      /// Unlike Write, lists every set, non-null field, so a struct with two flags set shows both
      /// here although only one would be sent.
      /// </summary>
      public override string ToString() {
        System.Text.StringBuilder __sb = new System.Text.StringBuilder("asXML_result(");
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
        if (AuthenticationException != null && __isset.authenticationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("AuthenticationException: ");
          __sb.Append(AuthenticationException== null ? "<null>" : AuthenticationException.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    /// <summary>
    /// Argument struct for registraUtente: field 1 the SecurityToken, field 2 the RegistraUtente
    /// payload.
    /// </summary>
    [Serializable]
    public class registraUtente_args : Thrift.Protocol.TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      /// <summary>
      /// The user payload, allocated anew by Read for each incoming request.
      /// </summary>
      private RegistraUtente _utente;

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool utente;
      }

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
      /// The setter flags the field; Write needs that flag and a non-null value before sending it.
      /// </summary>
      public RegistraUtente Utente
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

      public registraUtente_args() {
      }

      /// <summary>
      /// Reads fields until the stop marker. Struct fields with the expected IDs are decoded in
      /// place, and everything else is skipped to keep the stream aligned.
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
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  // As with the token, the payload is flagged before its contents are decoded.
                  Utente = new RegistraUtente();
                  Utente.Read(iprot);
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
      /// Emits the token and the payload only when present, so the server decodes a missing one as
      /// null.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("registraUtente_args");
          oprot.WriteStructBegin(struc);
          Thrift.Protocol.TField field = new Thrift.Protocol.TField();
          if (SecurityToken != null && __isset.securityToken) {
            field.Name = "securityToken";
            field.Type = Thrift.Protocol.TType.Struct;
            field.ID = 1;
            oprot.WriteFieldBegin(field);
            SecurityToken.Write(oprot);
            oprot.WriteFieldEnd();
          }
          if (Utente != null && __isset.utente) {
            field.Name = "utente";
            field.Type = Thrift.Protocol.TType.Struct;
            field.ID = 2;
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

      /// <summary>
      /// Follows the same comma handling as the other structs. With only Utente set, the text is
      /// "registraUtente_args(Utente: …)".
      /// </summary>
      public override string ToString() {
        System.Text.StringBuilder __sb = new System.Text.StringBuilder("registraUtente_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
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
    /// Reply struct for registraUtente: field 0 is an EsitoRegistrazione struct, fields 1 to 3 the
    /// declared errors.
    /// </summary>
    [Serializable]
    public class registraUtente_result : Thrift.Protocol.TBase
    {
      /// <summary>
      /// Result object returned by recv_registraUtente when its flag is set.
      /// </summary>
      private EsitoRegistrazione _success;
      private ValidationException _validationException;
      private GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authenticationException;

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool success;
        public bool validationException;
        public bool genericError;
        public bool authenticationException;
      }

      /// <summary>
      /// Client code reads this only after checking __isset.success, since it can be null when
      /// unset.
      /// </summary>
      public EsitoRegistrazione Success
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

      public ValidationException ValidationException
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

      public com.solradex.auth.thrift.AuthenticationException AuthenticationException
      {
        get
        {
          return _authenticationException;
        }
        set
        {
          __isset.authenticationException = true;
          this._authenticationException = value;
        }
      }

      public registraUtente_result() {
      }

      /// <summary>
      /// Field 0 must be of type Struct here, unlike the string result of asXML; a mismatch is
      /// skipped and the reply ends in MissingResult on the client.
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
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  // A new EsitoRegistrazione is allocated and filled from the stream, then handed
                  // to the caller by recv_registraUtente.
                  Success = new EsitoRegistrazione();
                  Success.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  ValidationException = new ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  GenericError = new GenericError();
                  GenericError.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  AuthenticationException = new com.solradex.auth.thrift.AuthenticationException();
                  AuthenticationException.Read(iprot);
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
      /// Only the highest-priority flagged field is written. A handler result, even a null one,
      /// always takes precedence over any error flag.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("registraUtente_result");
          oprot.WriteStructBegin(struc);
          Thrift.Protocol.TField field = new Thrift.Protocol.TField();

          if (this.__isset.success) {
            if (Success != null) {
              field.Name = "Success";
              field.Type = Thrift.Protocol.TType.Struct;
              field.ID = 0;
              oprot.WriteFieldBegin(field);
              Success.Write(oprot);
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
          } else if (this.__isset.authenticationException) {
            if (AuthenticationException != null) {
              field.Name = "AuthenticationException";
              field.Type = Thrift.Protocol.TType.Struct;
              field.ID = 3;
              oprot.WriteFieldBegin(field);
              AuthenticationException.Write(oprot);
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
      /// A debugging view of every set field; it does not reflect which single field Write would
      /// choose.
      /// </summary>
      public override string ToString() {
        System.Text.StringBuilder __sb = new System.Text.StringBuilder("registraUtente_result(");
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
        if (AuthenticationException != null && __isset.authenticationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("AuthenticationException: ");
          __sb.Append(AuthenticationException== null ? "<null>" : AuthenticationException.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    /// <summary>
    /// Argument struct for inserisciAzienda: field 1 the SecurityToken, field 2 the
    /// InserisciAzienda payload.
    /// </summary>
    [Serializable]
    public class inserisciAzienda_args : Thrift.Protocol.TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private InserisciAzienda _azienda;

      /// <summary>
      /// Flags for the two arguments; both are false in a new instance until set through the
      /// properties or by Read.
      /// </summary>
      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool azienda;
      }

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

      public InserisciAzienda Azienda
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

      public inserisciAzienda_args() {
      }

      /// <summary>
      /// Decodes the two struct fields by ID and skips anything else, including a field 2 sent with
      /// the wrong type.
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
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  // The payload's own Read consumes all of its nested fields before control
                  // returns to this loop.
                  Azienda = new InserisciAzienda();
                  Azienda.Read(iprot);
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
      /// Sends the arguments in ID order, each guarded by its flag and a null check.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("inserisciAzienda_args");
          oprot.WriteStructBegin(struc);
          Thrift.Protocol.TField field = new Thrift.Protocol.TField();
          if (SecurityToken != null && __isset.securityToken) {
            field.Name = "securityToken";
            field.Type = Thrift.Protocol.TType.Struct;
            field.ID = 1;
            oprot.WriteFieldBegin(field);
            SecurityToken.Write(oprot);
            oprot.WriteFieldEnd();
          }
          if (Azienda != null && __isset.azienda) {
            field.Name = "azienda";
            field.Type = Thrift.Protocol.TType.Struct;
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

      /// <summary>
      /// Shows only the arguments that would be written; for an empty instance the text is
      /// "inserisciAzienda_args()".
      /// </summary>
      public override string ToString() {
        System.Text.StringBuilder __sb = new System.Text.StringBuilder("inserisciAzienda_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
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
    /// Reply struct for inserisciAzienda: field 0 EsitoInserimento, fields 1 to 3 the declared
    /// errors.
    /// </summary>
    [Serializable]
    public class inserisciAzienda_result : Thrift.Protocol.TBase
    {
      private EsitoInserimento _success;
      private ValidationException _validationException;
      private GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authenticationException;

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool success;
        public bool validationException;
        public bool genericError;
        public bool authenticationException;
      }

      public EsitoInserimento Success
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

      public ValidationException ValidationException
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

      public com.solradex.auth.thrift.AuthenticationException AuthenticationException
      {
        get
        {
          return _authenticationException;
        }
        set
        {
          __isset.authenticationException = true;
          this._authenticationException = value;
        }
      }

      public inserisciAzienda_result() {
      }

      /// <summary>
      /// Each recognised ID is accepted only with type Struct; a field that matches neither
      /// condition leaves every flag unchanged.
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
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  // The result is built and flagged before decoding, so a failure inside its Read
                  // leaves a partial object marked as success.
                  Success = new EsitoInserimento();
                  Success.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  ValidationException = new ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  GenericError = new GenericError();
                  GenericError.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  AuthenticationException = new com.solradex.auth.thrift.AuthenticationException();
                  AuthenticationException.Read(iprot);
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
      /// Selection follows the fixed priority of the else-if chain. The Processor stores only one
      /// field per call, so in practice exactly one branch is taken.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("inserisciAzienda_result");
          oprot.WriteStructBegin(struc);
          Thrift.Protocol.TField field = new Thrift.Protocol.TField();

          if (this.__isset.success) {
            if (Success != null) {
              field.Name = "Success";
              field.Type = Thrift.Protocol.TType.Struct;
              field.ID = 0;
              oprot.WriteFieldBegin(field);
              Success.Write(oprot);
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
          } else if (this.__isset.authenticationException) {
            if (AuthenticationException != null) {
              field.Name = "AuthenticationException";
              field.Type = Thrift.Protocol.TType.Struct;
              field.ID = 3;
              oprot.WriteFieldBegin(field);
              AuthenticationException.Write(oprot);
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
      /// Lists set fields in ID order, separated by ", ".
      /// </summary>
      public override string ToString() {
        System.Text.StringBuilder __sb = new System.Text.StringBuilder("inserisciAzienda_result(");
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
        if (AuthenticationException != null && __isset.authenticationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("AuthenticationException: ");
          __sb.Append(AuthenticationException== null ? "<null>" : AuthenticationException.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    /// <summary>
    /// Argument struct for richiediStato: field 1 the SecurityToken, field 2 the RichiediStato
    /// request.
    /// </summary>
    [Serializable]
    public class richiediStato_args : Thrift.Protocol.TBase
    {
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private RichiediStato _richiediStato;

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool richiediStato;
      }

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
      /// The property is named after its type. Inside this class, RichiediStato can mean either the
      /// property or the type, depending on context.
      /// </summary>
      public RichiediStato RichiediStato
      {
        get
        {
          return _richiediStato;
        }
        set
        {
          __isset.richiediStato = true;
          this._richiediStato = value;
        }
      }

      public richiediStato_args() {
      }

      /// <summary>
      /// Decodes fields until the stop marker, building the token for ID 1 and the request for ID
      /// 2.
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
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  // The left side is the property and the right a new instance of the type, which
                  // C# resolves by context.
                  RichiediStato = new RichiediStato();
                  RichiediStato.Read(iprot);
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
      /// Writes whichever of the two arguments are set and non-null, then the stop marker.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("richiediStato_args");
          oprot.WriteStructBegin(struc);
          Thrift.Protocol.TField field = new Thrift.Protocol.TField();
          if (SecurityToken != null && __isset.securityToken) {
            field.Name = "securityToken";
            field.Type = Thrift.Protocol.TType.Struct;
            field.ID = 1;
            oprot.WriteFieldBegin(field);
            SecurityToken.Write(oprot);
            oprot.WriteFieldEnd();
          }
          if (RichiediStato != null && __isset.richiediStato) {
            field.Name = "richiediStato";
            field.Type = Thrift.Protocol.TType.Struct;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            RichiediStato.Write(oprot);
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
      /// With only the token set, the text is "richiediStato_args(SecurityToken: …)"; the comma
      /// appears only when both are present.
      /// </summary>
      public override string ToString() {
        System.Text.StringBuilder __sb = new System.Text.StringBuilder("richiediStato_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        if (RichiediStato != null && __isset.richiediStato) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("RichiediStato: ");
          __sb.Append(RichiediStato== null ? "<null>" : RichiediStato.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    /// <summary>
    /// Reply struct for richiediStato: field 0 StatoUtente, fields 1 to 3 the declared errors.
    /// </summary>
    [Serializable]
    public class richiediStato_result : Thrift.Protocol.TBase
    {
      private StatoUtente _success;
      private ValidationException _validationException;
      private GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authenticationException;

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool success;
        public bool validationException;
        public bool genericError;
        public bool authenticationException;
      }

      public StatoUtente Success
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

      public ValidationException ValidationException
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

      public com.solradex.auth.thrift.AuthenticationException AuthenticationException
      {
        get
        {
          return _authenticationException;
        }
        set
        {
          __isset.authenticationException = true;
          this._authenticationException = value;
        }
      }

      public richiediStato_result() {
      }

      /// <summary>
      /// Reads any mix of fields 0 to 3. The client's recv_richiediStato then picks the first one
      /// flagged, in ID order.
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
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  Success = new StatoUtente();
                  Success.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  ValidationException = new ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  GenericError = new GenericError();
                  GenericError.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  AuthenticationException = new com.solradex.auth.thrift.AuthenticationException();
                  AuthenticationException.Read(iprot);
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
      /// Writes the single field chosen by priority. With every flag false the reply holds only the
      /// stop marker, which the client turns into MissingResult.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("richiediStato_result");
          oprot.WriteStructBegin(struc);
          Thrift.Protocol.TField field = new Thrift.Protocol.TField();

          if (this.__isset.success) {
            if (Success != null) {
              field.Name = "Success";
              field.Type = Thrift.Protocol.TType.Struct;
              field.ID = 0;
              oprot.WriteFieldBegin(field);
              Success.Write(oprot);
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
          } else if (this.__isset.authenticationException) {
            if (AuthenticationException != null) {
              field.Name = "AuthenticationException";
              field.Type = Thrift.Protocol.TType.Struct;
              field.ID = 3;
              oprot.WriteFieldBegin(field);
              AuthenticationException.Write(oprot);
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
      /// Debug text of the set fields. For an unset instance the text is "richiediStato_result()".
      /// </summary>
      public override string ToString() {
        System.Text.StringBuilder __sb = new System.Text.StringBuilder("richiediStato_result(");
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
        if (AuthenticationException != null && __isset.authenticationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("AuthenticationException: ");
          __sb.Append(AuthenticationException== null ? "<null>" : AuthenticationException.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    /// <summary>
    /// Request struct for richiediUrlSOLBERO: field 1 is the security token, field 2 the contract
    /// request.
    /// </summary>
    [Serializable]
    public class richiediUrlSOLBERO_args : Thrift.Protocol.TBase
    {
      /// <summary>
      /// Stays null until set; Write omits it when null even if flagged.
      /// </summary>
      private com.solradex.auth.thrift.SecurityToken _securityToken;
      private RichiediContrattoSOLBERO _richiediContratto;

      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool securityToken;
        public bool richiediContratto;
      }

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
      /// Contract request sent as field 2; the property name differs from the client method's
      /// parameter type name but carries the same object.
      /// </summary>
      public RichiediContrattoSOLBERO RichiediContratto
      {
        get
        {
          return _richiediContratto;
        }
        set
        {
          __isset.richiediContratto = true;
          this._richiediContratto = value;
        }
      }

      public richiediUrlSOLBERO_args() {
      }

      /// <summary>
      /// Matches each expected ID only with type Struct. A token sent as a non-struct is skipped,
      /// so the handler sees SecurityToken null.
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
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  // A fresh request object is flagged and then filled by its own Read.
                  RichiediContratto = new RichiediContrattoSOLBERO();
                  RichiediContratto.Read(iprot);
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
      /// Sends only the flagged, non-null arguments, so a caller passing null for either one
      /// produces a request without that field.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("richiediUrlSOLBERO_args");
          oprot.WriteStructBegin(struc);
          Thrift.Protocol.TField field = new Thrift.Protocol.TField();
          if (SecurityToken != null && __isset.securityToken) {
            field.Name = "securityToken";
            field.Type = Thrift.Protocol.TType.Struct;
            field.ID = 1;
            oprot.WriteFieldBegin(field);
            SecurityToken.Write(oprot);
            oprot.WriteFieldEnd();
          }
          if (RichiediContratto != null && __isset.richiediContratto) {
            field.Name = "richiediContratto";
            field.Type = Thrift.Protocol.TType.Struct;
            field.ID = 2;
            oprot.WriteFieldBegin(field);
            RichiediContratto.Write(oprot);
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
      /// Builds the debug text in ID order, listing only set, non-null arguments.
      /// </summary>
      public override string ToString() {
        System.Text.StringBuilder __sb = new System.Text.StringBuilder("richiediUrlSOLBERO_args(");
        bool __first = true;
        if (SecurityToken != null && __isset.securityToken) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("SecurityToken: ");
          __sb.Append(SecurityToken== null ? "<null>" : SecurityToken.ToString());
        }
        if (RichiediContratto != null && __isset.richiediContratto) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("RichiediContratto: ");
          __sb.Append(RichiediContratto== null ? "<null>" : RichiediContratto.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }


    /// <summary>
    /// Reply struct for richiediUrlSOLBERO: field 0 is ContrattoSOLBERO, fields 1 to 3 the declared
    /// errors.
    /// </summary>
    [Serializable]
    public class richiediUrlSOLBERO_result : Thrift.Protocol.TBase
    {
      /// <summary>
      /// The contract returned to the client when field 0 arrives with type Struct.
      /// </summary>
      private ContrattoSOLBERO _success;
      private ValidationException _validationException;
      private GenericError _genericError;
      private com.solradex.auth.thrift.AuthenticationException _authenticationException;

      /// <summary>
      /// recv_richiediUrlSOLBERO consults these flags in ID order to choose between returning and
      /// throwing.
      /// </summary>
      public Isset __isset;
      [Serializable]
      public struct Isset {
        public bool success;
        public bool validationException;
        public bool genericError;
        public bool authenticationException;
      }

      public ContrattoSOLBERO Success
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

      public ValidationException ValidationException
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

      public com.solradex.auth.thrift.AuthenticationException AuthenticationException
      {
        get
        {
          return _authenticationException;
        }
        set
        {
          __isset.authenticationException = true;
          this._authenticationException = value;
        }
      }

      public richiediUrlSOLBERO_result() {
      }

      /// <summary>
      /// Same decoding rules as the other result structs: known IDs need type Struct, and
      /// everything else is skipped.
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
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  Success = new ContrattoSOLBERO();
                  Success.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 1:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  ValidationException = new ValidationException();
                  ValidationException.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 2:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  GenericError = new GenericError();
                  GenericError.Read(iprot);
                } else { 
                  Thrift.Protocol.TProtocolUtil.Skip(iprot, field.Type);
                }
                break;
              case 3:
                if (field.Type == Thrift.Protocol.TType.Struct) {
                  AuthenticationException = new com.solradex.auth.thrift.AuthenticationException();
                  AuthenticationException.Read(iprot);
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
      /// The else-if chain writes at most one field. A flagged null success suppresses every error
      /// field, because the chain stops at the first flag.
      /// </summary>
      public void Write(Thrift.Protocol.TProtocol oprot) {
        oprot.IncrementRecursionDepth();
        try
        {
          Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("richiediUrlSOLBERO_result");
          oprot.WriteStructBegin(struc);
          Thrift.Protocol.TField field = new Thrift.Protocol.TField();

          if (this.__isset.success) {
            if (Success != null) {
              field.Name = "Success";
              field.Type = Thrift.Protocol.TType.Struct;
              field.ID = 0;
              oprot.WriteFieldBegin(field);
              Success.Write(oprot);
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
          } else if (this.__isset.authenticationException) {
            if (AuthenticationException != null) {
              field.Name = "AuthenticationException";
              field.Type = Thrift.Protocol.TType.Struct;
              field.ID = 3;
              oprot.WriteFieldBegin(field);
              AuthenticationException.Write(oprot);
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
      /// Only set non-null fields appear. With nothing set the text is "richiediUrlSOLBERO_result()".
      /// </summary>
      public override string ToString() {
        System.Text.StringBuilder __sb = new System.Text.StringBuilder("richiediUrlSOLBERO_result(");
        // For a caught GenericError alone, the text is "richiediUrlSOLBERO_result(GenericError:
        // …)" with no leading comma.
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
        if (AuthenticationException != null && __isset.authenticationException) {
          if(!__first) { __sb.Append(", "); }
          __first = false;
          __sb.Append("AuthenticationException: ");
          __sb.Append(AuthenticationException== null ? "<null>" : AuthenticationException.ToString());
        }
        __sb.Append(")");
        return __sb.ToString();
      }

    }

  }
}
