/*
 * Nancy module under "/wfo/auth" that reads, lists, registers and removes token-keyed identities
 * through the injected IAuthDataFactory. Each route handler logs the request, calls the factory,
 * and maps the outcome to an HTTP status code. Successful reads turn identities into WfoUser JSON
 * and write it as a UTF-8 body followed by a newline. The factory reference captured by the route
 * lambdas is the only state they share.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

using Nancy;
using WebApiNancyExtensions;
using SolnoVio.Core.Authentication.Model;
using SolnoVio.Core.Authentication.Infrastructure.DataBase;
using SolnoVio.Core.Authentication.Infrastructure.Wfo;

using WebApi.Shared;

namespace SolnoVio.Core.Module
{
    public class WfoAuthModule : SecureModule
    {
        #region Private Members

        /// <summary>
        /// Set once in the constructor and used by all four route handlers.
        /// </summary>
        private readonly IAuthDataFactory _auth;
        #endregion

        public WfoAuthModule(IAuthDataFactory auth) : base("/wfo/auth")
        {
            // Rejecting null here means none of the handlers has to check the factory again.
            if (auth == null)
                throw new ArgumentNullException("auth");

            _auth = auth;

            // TOKEN SINGOLO
            Get["/{token:guid}"] = args =>
            {
                if (HostLog.IsInfoEnabled())
                    HostLog.Info(string.Format("WfoAuthModule.GET => token='{0}'", args.token));

                // A null result means the token has no stored identity, which the handler answers
                // with 404.
                UserIdentity identity = _auth.GetClientID(args.token);

                if (identity == null)
                {
                    if (HostLog.IsInfoEnabled())
                        HostLog.Info(string.Format("WfoAuthModule.GET => code='{0}'", HttpStatusCode.NotFound));

                    return HttpStatusCode.NotFound;
                }
                else
                {
                    if (HostLog.IsInfoEnabled())
                        HostLog.Info("WfoAuthModule.GET => code='OK'");

                    Response response = new Response();
                    response.ContentType = "application/json; charset=utf-8";
                    response.StatusCode = HttpStatusCode.OK;

                    WfoUser user = new WfoUser(identity);

                    // Encoding happens before the Contents delegate is set, so the same array can
                    // drive both the write and the Content-Length header.
                    byte[] jsonBytes = Encoding.UTF8.GetBytes(user.ToJson());

                    response.Contents = s =>
                    {
                        s.Write(jsonBytes, 0, jsonBytes.Length);
                        s.WriteByte((byte)'\n');
                        s.Flush();
                    };

                    // The extra byte is the newline written after the JSON, so a 40-byte payload
                    // gives a header value of "41".
                    response.Headers["Content-Length"] = Convert.ToString(jsonBytes.Length + 1);

                    return response;
                }
            };

            // TOKEN MULTIPLO
            Get["/all"] = _ =>
            {
                if (HostLog.IsInfoEnabled())
                    HostLog.Info("AuthModule.GET All token");

                List<UserIdentity> list = _auth.GetIdentities().ToList();

                // An empty store returns 404 straight away, without building any body.
                if (list.Count <= 0)
                {
                    HostLog.Info(string.Format("WfoAuthModule.GET => code='{0}'", HttpStatusCode.NotFound));

                    return HttpStatusCode.NotFound;
                }
                else
                {
                    if (HostLog.IsInfoEnabled())
                        HostLog.Info("WfoAuthModule.GET => code='OK'");

                    Response response = new Response();
                    response.ContentType = "application/json; charset=utf-8";
                    response.StatusCode = HttpStatusCode.OK;

                    // Only identities with a claim of type "wfo:wfo_user" are serialized.
                    // Aggregate starts from "[" and appends each JSON plus a comma, so two users
                    // give "[a,b,". The trailing comma is then replaced by "]". If the filter
                    // drops every identity, only "[" is left, and the body becomes "[{}]" rather
                    // than "[]".
                    string out_json = list.Where(u => u.Claims.FirstOrDefault(c => c.Type.Equals("wfo:wfo_user")) != null).Aggregate("[", (current, user) => current + new WfoUser(user).ToJson() + ",");

                    // HO AGGIUNTO IF PERCHE QUANDO C'E' IL TOKEN DELL'AZIONE LA STRINGA 'out_json' SI ROMPEREBBE !!
                    if (out_json.Length > 1)
                        out_json = out_json.Remove(out_json.Length - 1) + "]";
                    else
                        out_json = "[{}]";

                    byte[] jsonBytes = Encoding.UTF8.GetBytes(out_json);

                    response.Contents = s =>
                    {
                        s.Write(jsonBytes, 0, jsonBytes.Length);
                        s.WriteByte((byte)'\n');
                        s.Flush();
                    };

                    response.Headers["Content-Length"] = Convert.ToString(jsonBytes.Length + 1);

                    return response;
                }
            };

            // INSERIMENTO TOKEN
            Put["/{token:guid}"] = args =>
            {
                if (HostLog.IsInfoEnabled())
                    HostLog.Info(string.Format("WfoAuthModule.PUT => token='{0}'", args.token));

                // Controllo esistenza token 
                UserIdentity identity = _auth.GetClientID(args.token.ToString());

                // An existing token gets 400 with a plain-text message and no content type, so the
                // same token cannot be registered twice.
                if (identity != null)
                {
                    byte[] contentBytes = Encoding.UTF8.GetBytes(string.Format("Token '{0}' already found", args.token));

                    Response response = new Response();
                    response.Contents = s =>
                    {
                        s.Write(contentBytes, 0, contentBytes.Length);
                        s.WriteByte((byte) '\n');
                        s.Flush();
                    };

                    response.StatusCode = HttpStatusCode.BadRequest;

                    return response;
                }
                else
                {
                    // Both values come from the request's form body, not from the route or the
                    // query string.
                    string _idSottoscrizione = Request.Form["idSottoscrizione"];
                    string _connectionstring = Request.Form["connectionstring"];

                    // The new identity is built from the route token, the subscription id and the
                    // connection string, then converted to a UserIdentity for storage.
                    WfoUser token = new WfoUser(args.token, _idSottoscrizione, _connectionstring);

                    // A false result from AddIdentity is reported as 404, the same code the GET
                    // routes use for a missing token.
                    HttpStatusCode code = _auth.AddIdentity(token.GetUserIdentity()) ? HttpStatusCode.OK : HttpStatusCode.NotFound;

                    if (HostLog.IsInfoEnabled())
                        HostLog.Info(string.Format("WfoAuthModule.PUT => code='{0}'", code));

                    return code;
                }
            };

            // CANCELLAZIONE TOKEN
            Delete["/{token:guid}"] = args =>
            {
                if (HostLog.IsInfoEnabled())
                    HostLog.Info(string.Format("WfoAuthModule.DELETE => token='{0}'", args.token));

                HttpStatusCode code;

                // DeleteUser returns a count: any value above zero means 200, and zero means 404.
                try
                {
                    // If it delete successfully.
                    code = _auth.DeleteUser(args.token.ToString()) > 0 ? HttpStatusCode.OK : HttpStatusCode.NotFound;
                }
                catch (Exception)
                {
                    // Any exception is also turned into 404, so the caller cannot tell a failed
                    // delete from a token that was never stored.
                    code = HttpStatusCode.NotFound;
                }

                if (HostLog.IsInfoEnabled())
                    HostLog.Info(string.Format("WfoAuthModule.DELETE => code='{0}'", code));

                return code;
            };
        }
    }
}
