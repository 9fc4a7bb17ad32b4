/*
 * Client and server plumbing for a Thrift service with sixteen remote operations. Client turns
 * each operation X into a blocking pair: send_X writes a Call message holding an X_args struct to
 * oprot_ and flushes it, then recv_X reads the reply from iprot_, rethrows any transport-level or
 * declared exception, and returns the success value. Both protocols and seqid_ are shared by every
 * call, so calls on one Client must run one at a time, each send followed by its own recv.
 * Processor maps each operation name to a handler and keeps the Iface implementation those
 * handlers serve.
 */
using System;
using System.Collections.Generic;
using Thrift;
using Thrift.Collections;
using Thrift.Protocol;
using Thrift.Transport;

namespace com.solradex.anagrafe.sec.thrift {
  public partial class AnagrafeSec {
    /// <summary>
    /// Synchronous client for the service; it implements Iface, so code written against Iface can
    /// use either this remote proxy or a local implementation.
    /// </summary>
    public class Client : IDisposable, Iface {
      /// <summary>
      /// Uses one protocol for both directions, the usual case when requests and replies share a
      /// single transport; iprot_ and oprot_ then refer to the same object.
      /// </summary>
      public Client(TProtocol prot) : this(prot, prot)
      {
      }

      /// <summary>
      /// Separate protocols allow replies to be read from a different stream than the one requests
      /// are written to; neither argument is checked for null here, so a null protocol only fails
      /// at the first send or receive.
      /// </summary>
      public Client(TProtocol iprot, TProtocol oprot) {
        iprot_ = iprot;
        oprot_ = oprot;
      }

      /// <summary>
      /// Replies are read from this protocol by every recv_ method.
      /// </summary>
      protected TProtocol iprot_;
      /// <summary>
      /// Requests are written to this protocol by every send_ method, and its Transport is flushed
      /// after each message.
      /// </summary>
      protected TProtocol oprot_;
      /// <summary>
      /// Written into the header of each outgoing call; it starts at 0 and no member of Client
      /// changes it, so each call header carries the same value.
      /// </summary>
      protected int seqid_;

      public TProtocol InputProtocol {
        get { return iprot_; }
      }
      public TProtocol OutputProtocol {
        get { return oprot_; }
      }


      #region " IDisposable Support "
      /// <summary>
      /// Guards Dispose so the protocols are released at most once per Client.
      /// </summary>
      private bool _IsDisposed;

      // IDisposable
      public void Dispose()
      {
        // Passes true so the protocols are disposed as well as the flag being set.
        Dispose(true);
      }
      

      /// <summary>
      /// With disposing false only the flag is set and the protocols are left alone; with true each
      /// non-null protocol is cast to IDisposable and disposed.
      /// </summary>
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
        // Set even when disposing is false, so a later Dispose(true) on the same Client no longer
        // touches the protocols.
        _IsDisposed = true;
      }
      #endregion


      /// <summary>
      /// Blocks until the reply is read; the returned string is whatever the server placed in the
      /// result's success field.
      /// </summary>
      public string crea(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CreaProfessionista elemento)
      {
        send_crea(securityToken, elemento);
        return recv_crea();
      }

      public void send_crea(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CreaProfessionista elemento)
      {
        // The message name must match the key registered in a Processor's processMap_, here
        // "crea", or the server cannot route the call.
        oprot_.WriteMessageBegin(new TMessage("crea", TMessageType.Call, seqid_));
        var args = new crea_args();
        args.SecurityToken = securityToken;
        args.Elemento = elemento;
        // The args struct serialises both fields onto oprot_ between the message begin and end
        // markers.
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        // Flushing pushes buffered bytes onto the wire; without it recv_crea could wait forever
        // for a reply to a request that was never sent.
        oprot_.Transport.Flush();
      }

      public string recv_crea()
      {
        // Reads the next message on iprot_ without comparing its name or sequence id with the
        // request, so replies are matched to calls only by order.
        var msg = iprot_.ReadMessageBegin();
        // An Exception-type reply carries a TApplicationException instead of a result struct, for
        // example when the server fails to process the call.
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          // The message end is consumed before throwing so the stream stays aligned for the next
          // call on this client.
          iprot_.ReadMessageEnd();
          throw x;
        }
        // The result struct holds at most one of success or the three declared exceptions, and
        // __isset records which one was read.
        var result = new crea_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        // Success is checked first, then validationException, genericError and authException in
        // that order; a result carrying only authException, for example, skips the first three
        // checks and throws it.
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        // Reached when the reply set none of the four fields, for example an empty result struct,
        // and reported as MissingResult.
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "crea failed: unknown result");
      }

      /// <summary>
      /// Sends the single identifying string and returns the server's string reply, following the
      /// same send-then-receive order as crea.
      /// </summary>
      public string elimina(com.solradex.auth.thrift.SecurityToken securityToken, string codiceFiscaleOPiva)
      {
        send_elimina(securityToken, codiceFiscaleOPiva);
        return recv_elimina();
      }

      public void send_elimina(com.solradex.auth.thrift.SecurityToken securityToken, string codiceFiscaleOPiva)
      {
        // Registered in Processor under the same "elimina" key.
        oprot_.WriteMessageBegin(new TMessage("elimina", TMessageType.Call, seqid_));
        var args = new elimina_args();
        args.SecurityToken = securityToken;
        args.CodiceFiscaleOPiva = codiceFiscaleOPiva;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// Same decoding steps as recv_crea: application exception first, then success, then each
      /// declared exception, then MissingResult.
      /// </summary>
      public string recv_elimina()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new elimina_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "elimina failed: unknown result");
      }

      /// <summary>
      /// Differs from crea in returning the server's Professionista object instead of a string;
      /// three arguments travel in one aggiungiLicenza_args struct.
      /// </summary>
      public com.solradex.anagrafe.thrift.Professionista aggiungiLicenza(com.solradex.auth.thrift.SecurityToken securityToken, string codiceFiscaleOPiva, com.solradex.anagrafe.thrift.Licenza licenza)
      {
        send_aggiungiLicenza(securityToken, codiceFiscaleOPiva, licenza);
        return recv_aggiungiLicenza();
      }

      /// <summary>
      /// All three arguments are set on the args struct before it is written; an unset reference
      /// field is left out of what the struct writes, depending on the struct's Write logic.
      /// </summary>
      public void send_aggiungiLicenza(com.solradex.auth.thrift.SecurityToken securityToken, string codiceFiscaleOPiva, com.solradex.anagrafe.thrift.Licenza licenza)
      {
        oprot_.WriteMessageBegin(new TMessage("aggiungiLicenza", TMessageType.Call, seqid_));
        var args = new aggiungiLicenza_args();
        args.SecurityToken = securityToken;
        args.CodiceFiscaleOPiva = codiceFiscaleOPiva;
        args.Licenza = licenza;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// On success returns the deserialised Professionista exactly as read from iprot_.
      /// </summary>
      public com.solradex.anagrafe.thrift.Professionista recv_aggiungiLicenza()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new aggiungiLicenza_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "aggiungiLicenza failed: unknown result");
      }

      /// <summary>
      /// Read-style call with the same two arguments as elimina but a Professionista reply.
      /// </summary>
      public com.solradex.anagrafe.thrift.Professionista leggi(com.solradex.auth.thrift.SecurityToken securityToken, string codiceFiscaleOPiva)
      {
        send_leggi(securityToken, codiceFiscaleOPiva);
        return recv_leggi();
      }

      public void send_leggi(com.solradex.auth.thrift.SecurityToken securityToken, string codiceFiscaleOPiva)
      {
        // The header name "leggi" is how the server distinguishes this call from elimina, since
        // both carry identical argument shapes.
        oprot_.WriteMessageBegin(new TMessage("leggi", TMessageType.Call, seqid_));
        var args = new leggi_args();
        args.SecurityToken = securityToken;
        args.CodiceFiscaleOPiva = codiceFiscaleOPiva;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// A success field that was set but carries no object still counts as success here; the
      /// null-ness of the returned value depends on how leggi_result reads it.
      /// </summary>
      public com.solradex.anagrafe.thrift.Professionista recv_leggi()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new leggi_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "leggi failed: unknown result");
      }

      /// <summary>
      /// Sends a token plus two strings and returns the string found in the reply's success field.
      /// </summary>
      public string valida(com.solradex.auth.thrift.SecurityToken securityToken, string codiceFiscaleOPiva, string sia)
      {
        send_valida(securityToken, codiceFiscaleOPiva, sia);
        return recv_valida();
      }

      /// <summary>
      /// The sia value is carried as its own args field next to the identifying string.
      /// </summary>
      public void send_valida(com.solradex.auth.thrift.SecurityToken securityToken, string codiceFiscaleOPiva, string sia)
      {
        oprot_.WriteMessageBegin(new TMessage("valida", TMessageType.Call, seqid_));
        var args = new valida_args();
        args.SecurityToken = securityToken;
        args.CodiceFiscaleOPiva = codiceFiscaleOPiva;
        args.Sia = sia;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// Declared exceptions are thrown as the objects read from the reply, so their fields are
      /// whatever the server sent.
      /// </summary>
      public string recv_valida()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new valida_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "valida failed: unknown result");
      }

      /// <summary>
      /// The long argument is passed through unchanged; its unit and meaning are fixed by the
      /// server, not by this client.
      /// </summary>
      public List<com.solradex.anagrafe.thrift.Professionista> elencoSoggetti(com.solradex.auth.thrift.SecurityToken securityToken, long scadenzaIl)
      {
        send_elencoSoggetti(securityToken, scadenzaIl);
        return recv_elencoSoggetti();
      }

      /// <summary>
      /// scadenzaIl is a value type, so it is always written as part of the args, including when it
      /// is 0.
      /// </summary>
      public void send_elencoSoggetti(com.solradex.auth.thrift.SecurityToken securityToken, long scadenzaIl)
      {
        oprot_.WriteMessageBegin(new TMessage("elencoSoggetti", TMessageType.Call, seqid_));
        var args = new elencoSoggetti_args();
        args.SecurityToken = securityToken;
        args.ScadenzaIl = scadenzaIl;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// Returns the deserialised list; an empty list is a normal success and is distinct from the
      /// MissingResult failure.
      /// </summary>
      public List<com.solradex.anagrafe.thrift.Professionista> recv_elencoSoggetti()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new elencoSoggetti_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "elencoSoggetti failed: unknown result");
      }

      /// <summary>
      /// Takes only the security token and returns a list of Professionista.
      /// </summary>
      public List<com.solradex.anagrafe.thrift.Professionista> elencoSoggettiAttiviSolbero(com.solradex.auth.thrift.SecurityToken securityToken)
      {
        send_elencoSoggettiAttiviSolbero(securityToken);
        return recv_elencoSoggettiAttiviSolbero();
      }

      /// <summary>
      /// The args struct carries just the token, so the request body is the token alone.
      /// </summary>
      public void send_elencoSoggettiAttiviSolbero(com.solradex.auth.thrift.SecurityToken securityToken)
      {
        oprot_.WriteMessageBegin(new TMessage("elencoSoggettiAttiviSolbero", TMessageType.Call, seqid_));
        var args = new elencoSoggettiAttiviSolbero_args();
        args.SecurityToken = securityToken;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// Same order of checks as every other recv_ method; the first field found set decides the
      /// outcome.
      /// </summary>
      public List<com.solradex.anagrafe.thrift.Professionista> recv_elencoSoggettiAttiviSolbero()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new elencoSoggettiAttiviSolbero_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "elencoSoggettiAttiviSolbero failed: unknown result");
      }

      /// <summary>
      /// Mirror of elencoSoggettiAttiviSolbero with a different operation name; both send identical
      /// arguments, so only the header name tells the server which list is wanted.
      /// </summary>
      public List<com.solradex.anagrafe.thrift.Professionista> elencoSoggettiNonAttiviSolbero(com.solradex.auth.thrift.SecurityToken securityToken)
      {
        send_elencoSoggettiNonAttiviSolbero(securityToken);
        return recv_elencoSoggettiNonAttiviSolbero();
      }

      public void send_elencoSoggettiNonAttiviSolbero(com.solradex.auth.thrift.SecurityToken securityToken)
      {
        // The name string here must stay in step with the Processor key
        // "elencoSoggettiNonAttiviSolbero".
        oprot_.WriteMessageBegin(new TMessage("elencoSoggettiNonAttiviSolbero", TMessageType.Call, seqid_));
        var args = new elencoSoggettiNonAttiviSolbero_args();
        args.SecurityToken = securityToken;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// A reply that is well formed but sets no field ends in MissingResult rather than an empty
      /// list.
      /// </summary>
      public List<com.solradex.anagrafe.thrift.Professionista> recv_elencoSoggettiNonAttiviSolbero()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new elencoSoggettiNonAttiviSolbero_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "elencoSoggettiNonAttiviSolbero failed: unknown result");
      }

      /// <summary>
      /// Takes a single CFAzienda struct as the payload and returns the Azienda in the reply.
      /// </summary>
      public com.solradex.anagrafe.thrift.Azienda creaAzienda(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFAzienda param)
      {
        send_creaAzienda(securityToken, param);
        return recv_creaAzienda();
      }

      /// <summary>
      /// The payload struct is handed to the args as is and serialised by its own Write during
      /// args.Write.
      /// </summary>
      public void send_creaAzienda(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFAzienda param)
      {
        oprot_.WriteMessageBegin(new TMessage("creaAzienda", TMessageType.Call, seqid_));
        var args = new creaAzienda_args();
        args.SecurityToken = securityToken;
        args.Param = param;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// Returns the Azienda from the success field when present.
      /// </summary>
      public com.solradex.anagrafe.thrift.Azienda recv_creaAzienda()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new creaAzienda_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "creaAzienda failed: unknown result");
      }

      /// <summary>
      /// One of four calls, with disattivaLicenza, eliminaAzienda and leggiAzienda, that share the
      /// same CFSia argument and Azienda reply, differing only in the operation name.
      /// </summary>
      public com.solradex.anagrafe.thrift.Azienda attivaLicenza(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFSia param)
      {
        send_attivaLicenza(securityToken, param);
        return recv_attivaLicenza();
      }

      /// <summary>
      /// The name "attivaLicenza" written here is the only part of the request that differs from
      /// the other three CFSia calls.
      /// </summary>
      public void send_attivaLicenza(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFSia param)
      {
        oprot_.WriteMessageBegin(new TMessage("attivaLicenza", TMessageType.Call, seqid_));
        var args = new attivaLicenza_args();
        args.SecurityToken = securityToken;
        args.Param = param;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// Reply handling is the same as for the other Azienda-returning calls.
      /// </summary>
      public com.solradex.anagrafe.thrift.Azienda recv_attivaLicenza()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new attivaLicenza_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "attivaLicenza failed: unknown result");
      }

      /// <summary>
      /// Same argument and reply types as attivaLicenza; the server dispatches on the
      /// "disattivaLicenza" name.
      /// </summary>
      public com.solradex.anagrafe.thrift.Azienda disattivaLicenza(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFSia param)
      {
        send_disattivaLicenza(securityToken, param);
        return recv_disattivaLicenza();
      }

      /// <summary>
      /// Each call builds a fresh args struct, so nothing from an earlier request leaks into this
      /// one.
      /// </summary>
      public void send_disattivaLicenza(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFSia param)
      {
        oprot_.WriteMessageBegin(new TMessage("disattivaLicenza", TMessageType.Call, seqid_));
        var args = new disattivaLicenza_args();
        args.SecurityToken = securityToken;
        args.Param = param;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// Any declared exception thrown here ends the call; the stream has already been read to the
      /// message end, so the client can go on with the next call.
      /// </summary>
      public com.solradex.anagrafe.thrift.Azienda recv_disattivaLicenza()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new disattivaLicenza_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "disattivaLicenza failed: unknown result");
      }

      /// <summary>
      /// Returns an Azienda even though the operation is named as a removal; the object is whatever
      /// the server sends back.
      /// </summary>
      public com.solradex.anagrafe.thrift.Azienda eliminaAzienda(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFSia param)
      {
        send_eliminaAzienda(securityToken, param);
        return recv_eliminaAzienda();
      }

      /// <summary>
      /// Written and flushed like every other request before its reply is awaited.
      /// </summary>
      public void send_eliminaAzienda(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFSia param)
      {
        oprot_.WriteMessageBegin(new TMessage("eliminaAzienda", TMessageType.Call, seqid_));
        var args = new eliminaAzienda_args();
        args.SecurityToken = securityToken;
        args.Param = param;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// Decodes the reply of eliminaAzienda into an Azienda or one of the declared exceptions.
      /// </summary>
      public com.solradex.anagrafe.thrift.Azienda recv_eliminaAzienda()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new eliminaAzienda_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "eliminaAzienda failed: unknown result");
      }

      /// <summary>
      /// Fourth CFSia call, sent under the name "leggiAzienda".
      /// </summary>
      public com.solradex.anagrafe.thrift.Azienda leggiAzienda(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFSia param)
      {
        send_leggiAzienda(securityToken, param);
        return recv_leggiAzienda();
      }

      /// <summary>
      /// Arguments are set on the args struct before Write, because Write serialises the struct's
      /// current state.
      /// </summary>
      public void send_leggiAzienda(com.solradex.auth.thrift.SecurityToken securityToken, com.solradex.anagrafe.thrift.CFSia param)
      {
        oprot_.WriteMessageBegin(new TMessage("leggiAzienda", TMessageType.Call, seqid_));
        var args = new leggiAzienda_args();
        args.SecurityToken = securityToken;
        args.Param = param;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// The reply must come from leggiAzienda; a reply from another call read here would be
      /// decoded as leggiAzienda_result.
      /// </summary>
      public com.solradex.anagrafe.thrift.Azienda recv_leggiAzienda()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new leggiAzienda_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "leggiAzienda failed: unknown result");
      }

      /// <summary>
      /// Sends a string argument with the token and returns the string in the reply.
      /// </summary>
      public string asXML(com.solradex.auth.thrift.SecurityToken securityToken, string xml)
      {
        send_asXML(securityToken, xml);
        return recv_asXML();
      }

      /// <summary>
      /// The xml text is sent as an ordinary Thrift string field, with no parsing or checking on
      /// the client side.
      /// </summary>
      public void send_asXML(com.solradex.auth.thrift.SecurityToken securityToken, string xml)
      {
        oprot_.WriteMessageBegin(new TMessage("asXML", TMessageType.Call, seqid_));
        var args = new asXML_args();
        args.SecurityToken = securityToken;
        args.Xml = xml;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// The returned string is passed back to the caller untouched.
      /// </summary>
      public string recv_asXML()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new asXML_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "asXML failed: unknown result");
      }

      /// <summary>
      /// Token-only call whose reply is a list of strings, not Professionista objects.
      /// </summary>
      public List<string> findAllActive(com.solradex.auth.thrift.SecurityToken securityToken)
      {
        send_findAllActive(securityToken);
        return recv_findAllActive();
      }

      /// <summary>
      /// Request layout matches the other token-only calls; only the name differs.
      /// </summary>
      public void send_findAllActive(com.solradex.auth.thrift.SecurityToken securityToken)
      {
        oprot_.WriteMessageBegin(new TMessage("findAllActive", TMessageType.Call, seqid_));
        var args = new findAllActive_args();
        args.SecurityToken = securityToken;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// An empty list counts as success; only a reply with no field set throws MissingResult.
      /// </summary>
      public List<string> recv_findAllActive()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new findAllActive_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.success) {
          return result.Success;
        }
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        throw new TApplicationException(TApplicationException.ExceptionType.MissingResult, "findAllActive failed: unknown result");
      }

      /// <summary>
      /// The only call with no return value; it still waits for the server's reply, so errors
      /// reported by the server reach the caller as exceptions.
      /// </summary>
      public void updateLastRead(com.solradex.auth.thrift.SecurityToken securityToken, string sia)
      {
        send_updateLastRead(securityToken, sia);
        recv_updateLastRead();
      }

      /// <summary>
      /// Sends the token and the sia string under the name "updateLastRead".
      /// </summary>
      public void send_updateLastRead(com.solradex.auth.thrift.SecurityToken securityToken, string sia)
      {
        oprot_.WriteMessageBegin(new TMessage("updateLastRead", TMessageType.Call, seqid_));
        var args = new updateLastRead_args();
        args.SecurityToken = securityToken;
        args.Sia = sia;
        args.Write(oprot_);
        oprot_.WriteMessageEnd();
        oprot_.Transport.Flush();
      }

      /// <summary>
      /// There is no success field to check, so a reply that sets none of the three exception
      /// fields counts as completion instead of MissingResult.
      /// </summary>
      public void recv_updateLastRead()
      {
        var msg = iprot_.ReadMessageBegin();
        if (msg.Type == TMessageType.Exception) {
          var x = TApplicationException.Read(iprot_);
          iprot_.ReadMessageEnd();
          throw x;
        }
        var result = new updateLastRead_result();
        result.Read(iprot_);
        iprot_.ReadMessageEnd();
        if (result.__isset.validationException) {
          throw result.ValidationException;
        }
        if (result.__isset.genericError) {
          throw result.GenericError;
        }
        if (result.__isset.authException) {
          throw result.AuthException;
        }
        return;
      }
    }
    public partial class Processor : TProcessor {
      /// <summary>
      /// Registers one handler for each of the sixteen operation names the Client sends; an
      /// incoming call is dispatched by looking up its message name in processMap_.
      /// </summary>
      public Processor(Iface iface)
      {
        iface_ = iface;
        // The keys are the exact strings each send_ method writes into the message header;
        // renaming either side alone breaks dispatch for that call.
        processMap_["crea"] = crea_Process;
        processMap_["elimina"] = elimina_Process;
        processMap_["aggiungiLicenza"] = aggiungiLicenza_Process;
        processMap_["leggi"] = leggi_Process;
        processMap_["valida"] = valida_Process;
        processMap_["elencoSoggetti"] = elencoSoggetti_Process;
        processMap_["elencoSoggettiAttiviSolbero"] = elencoSoggettiAttiviSolbero_Process;
        processMap_["elencoSoggettiNonAttiviSolbero"] = elencoSoggettiNonAttiviSolbero_Process;
        processMap_["creaAzienda"] = creaAzienda_Process;
        processMap_["attivaLicenza"] = attivaLicenza_Process;
        processMap_["disattivaLicenza"] = disattivaLicenza_Process;
        processMap_["eliminaAzienda"] = eliminaAzienda_Process;
        processMap_["leggiAzienda"] = leggiAzienda_Process;
        processMap_["asXML"] = asXML_Process;
        processMap_["findAllActive"] = findAllActive_Process;
        processMap_["updateLastRead"] = updateLastRead_Process;
      }

      /// <summary>
      /// The service implementation the registered handlers call into; it is stored without a null
      /// check.
      /// </summary>
      private Iface iface_;
      /// <summary>
      /// Created empty and filled in the constructor; assigning a key that is already present
      /// overwrites the earlier handler.
      /// </summary>
      protected Dictionary<string, ProcessFunction> processMap_ = new Dictionary<string, ProcessFunction>();

    }


  }
}
