/*
 * Performs HTTP GETs and form POSTs and turns network failures into IDataResult values instead of
 * exceptions. Both public methods funnel SocketException and WebException into
 * ManageSocketException and ManageWebException. Those replace the result on an HttpErrorArgs with
 * an error result (status 500 for web errors, 599 for socket errors), store a message from
 * WebExceptionHelper, and set CanRetry from the failure kind. GetResponse makes a single attempt.
 * Transfert_FormPost loops for as long as the HttpFormPost callback asks for a retry and the last
 * failure permits one.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using Ox.Framework.Sys.Network.HTTPTransport.Utils;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Ressources;

namespace Ox.Sys.JalsaLio.Helpers
{
    public static class HttpHelper
    {
        /// <summary>
        /// Analyse une webException
        /// </summary>
        /// <param name="webError">erreur web</param>
        /// <param name="out_Args">result exception et activation du retry de la requete</param>
        private static void ManageWebException<T>(WebException webError, HttpErrorArgs<T> out_Args)
        {
            // Replaces any earlier result, which the InternalResult setter frees, so each failure
            // starts from a fresh error result with status 500 and the exception attached.
            out_Args.InternalResult = new DataResultService<T>(default(T), 500, null, webError);

            switch (webError.Status)
            {
                // Failures treated as transient, such as timeouts, dropped connections, canceled
                // requests or failed sends and receives, leave CanRetry true so Transfert_FormPost
                // may try again.
                case WebExceptionStatus.Success:
                case WebExceptionStatus.ReceiveFailure:
                case WebExceptionStatus.SendFailure:
                case WebExceptionStatus.PipelineFailure:
                case WebExceptionStatus.RequestCanceled:
                case WebExceptionStatus.ConnectionClosed:
                case WebExceptionStatus.SecureChannelFailure:
                case WebExceptionStatus.KeepAliveFailure:
                case WebExceptionStatus.Pending:
                case WebExceptionStatus.Timeout:
                    out_Args.InternalResult.IsError = true;
                    out_Args.InternalResult.Clear();
                    out_Args.InternalResult.AppendLine(ModelException.WebExceptionHelper.GetWebException(webError));
                    out_Args.CanRetry = true;
                    break;

                // Failures that another attempt is not expected to cure, such as DNS, trust,
                // protocol or policy errors, set CanRetry false and end the retry loop.
                case WebExceptionStatus.NameResolutionFailure:
                case WebExceptionStatus.ConnectFailure:
                case WebExceptionStatus.ProtocolError:
                case WebExceptionStatus.TrustFailure:
                case WebExceptionStatus.ServerProtocolViolation:
                case WebExceptionStatus.ProxyNameResolutionFailure:
                case WebExceptionStatus.UnknownError:
                case WebExceptionStatus.MessageLengthLimitExceeded:
                case WebExceptionStatus.CacheEntryNotFound:
                case WebExceptionStatus.RequestProhibitedByCachePolicy:
                case WebExceptionStatus.RequestProhibitedByProxy:
                    out_Args.InternalResult.IsError = true;
                    out_Args.InternalResult.Clear();
                    out_Args.InternalResult.AppendLine(ModelException.WebExceptionHelper.GetWebException(webError));
                    out_Args.CanRetry = false;
                    break;

                // Any status not listed above is handled like the non-retryable group.
                default:
                    out_Args.InternalResult.IsError = true;
                    out_Args.InternalResult.Clear();
                    out_Args.InternalResult.AppendLine(ModelException.WebExceptionHelper.GetWebException(webError));
                    out_Args.CanRetry = false;
                    break;
            }
        }

        /// <summary>
        /// Analyse une socketException
        /// </summary>
        /// <param name="socketError">erreur socket</param>
        /// <param name="out_Args">result exception et activation du retry de la requete</param>
        private static void ManageSocketException<T>(SocketException socketError, HttpErrorArgs<T> out_Args)
        {
            // Socket failures get status 599, which callers can use to tell them apart from the
            // 500 given to web errors.
            out_Args.InternalResult = new DataResultService<T>(default(T), 599, null, socketError);

            switch (socketError.SocketErrorCode)
            {
                // Transient socket states such as timeouts, resets, network down or try-again keep
                // CanRetry true.
                case System.Net.Sockets.SocketError.SocketError:
                case System.Net.Sockets.SocketError.Success:
                case System.Net.Sockets.SocketError.OperationAborted:
                case System.Net.Sockets.SocketError.IOPending:
                case System.Net.Sockets.SocketError.Interrupted:
                case System.Net.Sockets.SocketError.TooManyOpenSockets:
                case System.Net.Sockets.SocketError.WouldBlock:
                case System.Net.Sockets.SocketError.InProgress:
                case System.Net.Sockets.SocketError.NetworkDown:
                case System.Net.Sockets.SocketError.NetworkUnreachable:
                case System.Net.Sockets.SocketError.NetworkReset:
                case System.Net.Sockets.SocketError.ConnectionAborted:
                case System.Net.Sockets.SocketError.ConnectionReset:
                case System.Net.Sockets.SocketError.IsConnected:
                case System.Net.Sockets.SocketError.NotConnected:
                case System.Net.Sockets.SocketError.TimedOut:
                case System.Net.Sockets.SocketError.HostDown:
                case System.Net.Sockets.SocketError.ProcessLimit:
                case System.Net.Sockets.SocketError.SystemNotReady:
                case System.Net.Sockets.SocketError.NotInitialized:
                case System.Net.Sockets.SocketError.Disconnecting:
                case System.Net.Sockets.SocketError.TryAgain:
                    out_Args.InternalResult.IsError = true;
                    out_Args.InternalResult.Clear();
                    out_Args.InternalResult.AppendLine(ModelException.WebExceptionHelper.GetSocketException(socketError));
                    out_Args.CanRetry = true;
                    break;

                // Socket errors from configuration, addressing or refusal, such as access denied,
                // host not found or connection refused, set CanRetry false.
                case System.Net.Sockets.SocketError.AccessDenied:
                case System.Net.Sockets.SocketError.Fault:
                case System.Net.Sockets.SocketError.InvalidArgument:
                case System.Net.Sockets.SocketError.AlreadyInProgress:
                case System.Net.Sockets.SocketError.NotSocket:
                case System.Net.Sockets.SocketError.DestinationAddressRequired:
                case System.Net.Sockets.SocketError.MessageSize:
                case System.Net.Sockets.SocketError.ProtocolType:
                case System.Net.Sockets.SocketError.ProtocolOption:
                case System.Net.Sockets.SocketError.ProtocolNotSupported:
                case System.Net.Sockets.SocketError.SocketNotSupported:
                case System.Net.Sockets.SocketError.OperationNotSupported:
                case System.Net.Sockets.SocketError.ProtocolFamilyNotSupported:
                case System.Net.Sockets.SocketError.AddressFamilyNotSupported:
                case System.Net.Sockets.SocketError.AddressAlreadyInUse:
                case System.Net.Sockets.SocketError.AddressNotAvailable:
                case System.Net.Sockets.SocketError.NoBufferSpaceAvailable:
                case System.Net.Sockets.SocketError.Shutdown:
                case System.Net.Sockets.SocketError.ConnectionRefused:
                case System.Net.Sockets.SocketError.HostUnreachable:
                case System.Net.Sockets.SocketError.VersionNotSupported:
                case System.Net.Sockets.SocketError.TypeNotFound:
                case System.Net.Sockets.SocketError.HostNotFound:
                case System.Net.Sockets.SocketError.NoRecovery:
                case System.Net.Sockets.SocketError.NoData:
                    out_Args.InternalResult.IsError = true;
                    out_Args.InternalResult.Clear();
                    out_Args.InternalResult.AppendLine(ModelException.WebExceptionHelper.GetSocketException(socketError));
                    out_Args.CanRetry = false;
                    break;

                // Any unlisted socket error code is also treated as non-retryable.
                default:
                    out_Args.InternalResult.IsError = true;
                    out_Args.InternalResult.Clear();
                    out_Args.InternalResult.AppendLine(ModelException.WebExceptionHelper.GetSocketException(socketError));
                    out_Args.CanRetry = false;
                    break;
            }
        }

        public static IDataResult<HttpWebResponse> GetResponse(string url)
        {
            // A null or empty url is a caller error and throws, while a non-empty url with a bad
            // format comes back as an error result below.
            if (STRUtils.IsNullOrEmpty(url))
                throw new OxArgumentException("url null or empty");

            if (!RegexUtils.IsValideHttpAdress(url))
                return new DataResultService<HttpWebResponse>(null, 500, "Invalid URL");

            WebRequest request = null;
            HttpErrorArgs<HttpWebResponse> err = new HttpErrorArgs<HttpWebResponse>(url);

            try
            {
                // A SecurityException from creating the request or applying the proxy is turned
                // into an error result. Any other exception is wrapped in an OxTechnicalException
                // and rethrown.
                request = WebRequest.Create(url);

                HTTPTransportUtils.ApliedProxy(request);
            }
            catch (System.Security.SecurityException secure)
            {
                err.InternalResult = new DataResultService<HttpWebResponse>(null, 500, STRUtils.Format(SR.WebRequest_SecurityError, url), secure);
            }
            catch (Exception e)
            {
                throw new OxTechnicalException("GetResponse", e);
            }

            // If creating the request failed, the security error result is returned without any
            // network call.
            if (request == null)
                return err.Result;

            try
            {
                // The response is kept in Data even when a later check marks the result as an
                // error, so the caller still receives it.
                err.InternalResult.Data = (HttpWebResponse)request.GetResponse();

                if (err.InternalResult.Data == null)
                {
                    err.InternalResult.IsError = true;
                    err.InternalResult.Append("Invalid URL : " + url);
                }
                else if (err.InternalResult.Data.ContentLength > 2097152)
                {
                    err.InternalResult.IsError = true;
                    err.InternalResult.Append("File size exceeds 2048 KB");
                }
            }
            catch (SocketException socketError)
            {
                ManageSocketException(socketError, err);
            }
            catch (WebException webError)
            {
                ManageWebException(webError, err);
            }

            // A successful call returns the result created in the HttpErrorArgs constructor,
            // holding the response.
            return err.Result;
        }

        /// <summary>
        /// Envoi des données sur une url
        /// </summary>
        /// <param name="formPost">adresse HTTP, paramètres et données du formulaire à envoyer</param>
        /// <returns>result</returns>
        public static IDataResult<string> Transfert_FormPost(HttpFormPost formPost)
        {
            // A single args object is reused across attempts, so DoRetry always sees the result of
            // the latest attempt.
            HttpFormPostErrorArgs err = new HttpFormPostErrorArgs(formPost.Url);
            bool retry;

            do
            {
                // Cleared at the start of each pass so that a successful attempt leaves the loop.
                retry = false;

                try
                {
                    err.InternalResult.Data = HTTPTransportUtils.Transfert_FormPost(formPost.Url, formPost.QueryValues, formPost.FormValues, formPost.ReadEncoding, formPost.WriteEncoding);
                    // After a failed attempt the result still carries the error flag and message,
                    // so both are reset once a later attempt succeeds.
                    err.InternalResult.IsError = false;
                    err.InternalResult.Clear();
                }
                catch (SocketException socketError)
                {
                    ManageSocketException(socketError, err);
                }
                catch (WebException webError)
                {
                    ManageWebException(webError, err);
                }

                // DoRetry is consulted only on failure, and its return value together with
                // CanRetry decides whether to loop. A transient timeout and a true from DoRetry
                // make another attempt, while a DNS failure stops the loop whatever DoRetry
                // returns.
                if (err.Result.IsError)
                    retry = formPost.DoRetry(err);

            } while (retry && err.CanRetry);

            return err.Result;
        }

    }
}
