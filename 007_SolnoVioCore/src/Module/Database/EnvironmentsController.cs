/*
 * Serves an authenticated HTTP resource under /auth/environments: it reads, lists, creates,
 * updates and deletes environment records through the injected IAuthDataFactory, and can test an
 * environment's database connection. The constructor installs a scope-claim predicate for the
 * whole module, then registers each route as a lambda. Each handler first reads the caller's
 * infrastructure role claim: "admin" unlocks writes, deletes and connection strings, while "user"
 * allows reads only. Results go out as JSON by default, or as XML through DataContractSerializer
 * when the Accept header names application/xml. Each response body built here ends with one extra
 * newline byte.
 */
namespace SolnoVio.Core.Module.Database
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using System.Runtime.Serialization;
    using System.Security.Claims;
    using System.Xml;
    using SolnoVio.Core.Authentication.Infrastructure.DataBase;
    using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
    using Nancy;
    using Nancy.Responses.Negotiation;
    using WebApi.Shared;
    using System.Text;
    using WebApiNancyExtensions;

    public class EnvironmentsController : SecureModule
    {
        /// <summary>
        /// Shared by every handler to turn JSON text into bytes and to pass to GetXmlResponse, so
        /// each body is UTF-8 and each Content-Type advertises charset=utf-8.
        /// </summary>
        private static readonly Encoding Utf8Encoding = Encoding.UTF8;

        /// <summary>
        /// Route names are derived from this prefix, e.g. ListOp becomes "Environments_List"; they
        /// are the first index argument of the Get/Post/Put registrations below.
        /// </summary>
        internal const string ResourceName = "Environments";
        internal const string GetByIdOp    = ResourceName + "_GetById";
        internal const string GetByKeyOp   = ResourceName + "_GetByLey";
        internal const string ListOp       = ResourceName + "_List";
        internal const string UpdateOp     = ResourceName + "_Update";
        internal const string CreateOp     = ResourceName + "_Create";
        internal const string DeleteByIdOp = ResourceName + "_DeleteById";
        internal const string DeleteByKeyOp = ResourceName + "_DeleteByKey";

        private readonly IAuthDataFactory _auth;
        /// <summary>
        /// Roles allowed to read. A role claim matching neither entry, or missing altogether, is
        /// rejected, because r.Equals(null) is false.
        /// </summary>
        private readonly string[] _allRoles = { "admin", "user" };
        /// <summary>
        /// The only role allowed to create, update, delete, list with q=all and see connection
        /// strings.
        /// </summary>
        private readonly string[] _restrictRoles = { "admin"}; 

        private static bool IsXmlRequest(Request request)
        {
            if (request == null) throw new ArgumentNullException("request");

            var acceptHeaders = request.Headers.Accept;
            return acceptHeaders.Any(t => {
                var mr = new MediaRange(t.Item1);
                return !mr.IsWildcard && mr.Matches("application/xml");
            });
        }

        /// <summary>
        /// Serializes obj with a DataContractSerializer built for its runtime type, so a
        /// List&lt;AuthEnv&gt; and a single AuthEnv produce different root elements. The
        /// StreamWriter with Encoding.UTF8 writes that encoding's byte-order mark before the XML.
        /// </summary>
        private static byte[] GetXmlResponse(object obj, Encoding encoding)
        {
            if (obj == null) throw new ArgumentNullException("obj");
            if (encoding == null) throw new ArgumentNullException("encoding");

            byte[] content;
            using (var ms = new MemoryStream())
            {
                using (var sw = new StreamWriter(ms, encoding))
                {
                    var serializer = new DataContractSerializer(obj.GetType());
                    using (var xtw = new XmlTextWriter(sw))
                    {
                        serializer.WriteObject(xtw, obj);
                    }
                }
                // ToArray runs only after the XmlTextWriter and StreamWriter are disposed, which
                // flushes their buffered output into ms. MemoryStream.ToArray still returns the
                // data after the StreamWriter has closed the stream.
                content = ms.ToArray();
            }
            return content;
        }

        public EnvironmentsController(IAuthDataFactory auth) 
            : base("/auth/environments")
        {
            if (auth == null) throw new ArgumentNullException("auth");
            _auth = auth;

            // The predicate looks only at the first claim of type webapi:authentication:scope. It
            // admits the request when that claim's value is exactly "webapi_admin" (case-sensitive
            // Equals); no such claim yields false.
            this.RequiresSecurityClaimsAsync(claims =>
                {
                    var claim = claims.FirstOrDefault(cl => cl.Type.Equals("webapi:authentication:scope"));
                    return claim != null && claim.Value.Equals("webapi_admin");
                }
            );

            // The int constraint means a segment such as "12" is handled here, while non-numeric
            // segments reach the /{env} route below.
            Get[GetByIdOp, "/{id:int}"] = args =>
                {
                    if (HostLog.IsInfoEnabled()) HostLog.Info(
                        string.Format("EnvironmentsController.GET Environment= '{0}'", args.id));

                    var role = Principal.GetClaim("webapi:infrastructure:role");

                    // A role check comes before the id check, so an unauthorized caller gets 403
                    // even for id 0.
                    if (!_allRoles.Any(r => r.Equals(role)))
                    {
                        var c = HttpStatusCode.Forbidden;
                        if (HostLog.IsInfoEnabled()) HostLog.Info(
                            string.Format("EnvironmentsController.GET Environment => code='{0}'", c));

                        return c;
                    }

                    // Zero and negative ids are answered with 404 without querying the data layer.
                    if (args.id <= 0)
                    {
                        var c = HttpStatusCode.NotFound;
                        if (HostLog.IsInfoEnabled()) HostLog.Info(
                            string.Format("EnvironmentsController.GET Enviroment => code='{0}'", c));

                        return c;
                    }

                    // A null result from the data layer is normalized to an empty list, so both
                    // cases lead to the same 404.
                    IList<AuthEnv> envs = _auth.GetEnvironments(int.Parse(args.id), true) ?? new List<AuthEnv>(0);
                    if (!envs.Any())
                    {
                        var c = HttpStatusCode.NotFound;
                        if (HostLog.IsInfoEnabled()) HostLog.Info(
                            string.Format("EnvironmentsController.GET Enviroment => code='{0}'", c));

                        return c;
                    }

                    // Single throws InvalidOperationException if the lookup returns more than one
                    // environment; nothing in this handler catches it.
                    var env = envs.Single();
                    // A missing q parameter becomes "", which matches no option and falls through
                    // to the normal read.
                    var query = this.Request.Query["q"] == null ? "" : this.Request.Query["q"];
                    string q = query;
                    
                    // elaborazione parametro query
                    if (q.Equals("testconnection", StringComparison.InvariantCultureIgnoreCase))
                    {
                        if (HostLog.IsInfoEnabled()) HostLog.Info(
                            "EnvironmentsController.GET with param 'testconnection'");

                        // The connection test runs for any reader role and returns before the
                        // connection-string masking below. Its response carries only the test
                        // result, not the environment.
                        return HandleTestEnvironmentConnection(env.Id);
                    }

                    // Callers whose role is not "admin" get the record with ConnectionString set
                    // to null. This assignment is made on the object the data layer returned,
                    // before serialization.
                    if (!_restrictRoles.Any(r => r.Equals(role))) 
                        env.ConnectionString = null;

                    if (HostLog.IsInfoEnabled()) HostLog.Info("EnvironmentsController.GET => code='OK'");
                    var res = new Response { StatusCode = HttpStatusCode.OK };
                    byte[] content;
                    
                    // The same JSON/XML choice and body framing recur in every read and write
                    // handler and in HandleTestEnvironmentConnection.
                    if (!IsXmlRequest(this.Request))
                    {
                        var json = env.ToJson();
                        content = Utf8Encoding.GetBytes(json);
                        res.ContentType = "application/json; charset=utf-8";
                    }
                    else
                    {
                        content = GetXmlResponse(env, Utf8Encoding);
                        res.ContentType = "application/xml; charset=utf-8";
                    }
                    // The body is the serialized bytes followed by '\n'. The content array is
                    // captured by the delegate, which Nancy invokes later with the response
                    // stream.
                    res.Contents = s =>
                    {
                        s.Write(content, 0, content.Length);
                        s.WriteByte((byte) '\n');
                        s.Flush();
                    };
                    // One is added for the newline written after the content, e.g. a 120-byte JSON
                    // payload is sent with Content-Length 121.
                    res.Headers["Content-Length"] = Convert.ToString(content.Length + 1);
                    return res;
                };

            // Lookup by name, for any segment not captured by the int route. This handler has no
            // q=testconnection option and no id range check.
            Get[GetByKeyOp, "/{env}"] = args =>
            {
                if (HostLog.IsInfoEnabled()) HostLog.Info(
                    string.Format("EnvironmentsController.GET Environment= '{0}'", args.env));

                var role = Principal.GetClaim("webapi:infrastructure:role");

                if (!_allRoles.Any(r => r.Equals(role)))
                {
                    var c = HttpStatusCode.Forbidden;
                    if (HostLog.IsInfoEnabled()) HostLog.Info(
                        string.Format("EnvironmentsController.GET Environment => code='{0}'", c));

                    return c;
                }

                // The captured value is dynamic, so ToString turns it into the plain string passed
                // to the name-based GetEnvironments overload.
                var name = args.env.ToString();
                IList<AuthEnv> envs = _auth.GetEnvironments(name, true) ?? new List<AuthEnv>(0);
                if (!envs.Any())
                {
                    var c = HttpStatusCode.NotFound;
                    if (HostLog.IsInfoEnabled()) HostLog.Info(
                        string.Format("EnvironmentsController.GET Enviroment => code='{0}'", c));

                    return c;
                }

                // As in the id route, more than one match makes Single throw.
                var env = envs.Single();

                if (!_restrictRoles.Any(r => r.Equals(role))) 
                    env.ConnectionString = null;

                if (HostLog.IsInfoEnabled()) HostLog.Info("EnvironmentsController.GET => code='OK'");
                var res = new Response { StatusCode = HttpStatusCode.OK };
                byte[] content;

                if (!IsXmlRequest(this.Request))
                {
                    var json = env.ToJson();
                    content = Utf8Encoding.GetBytes(json);
                    res.ContentType = "application/json; charset=utf-8";
                }
                else
                {
                    content = GetXmlResponse(env, Utf8Encoding);
                    res.ContentType = "application/xml; charset=utf-8";
                }
                res.Contents = s =>
                {
                    s.Write(content, 0, content.Length);
                    s.WriteByte((byte) '\n');
                    s.Flush();
                };
                res.Headers["Content-Length"] = Convert.ToString(content.Length + 1);
                return res;
            };

            // Lists environments: q=all returns every environment and needs "admin"; any other q
            // returns only production environments to "admin" or "user".
            Get[ListOp, "/"] = _ =>
                {
                    // NOTE ignoreuser=true void use in HTTP request
                    string q = this.Request.Query["q"] == null ? "" : this.Request.Query["q"];  // testo ricerca
                    string i = this.Request.Query["ignoreuser"];  // applica filtro utente
                    // Only a non-empty ignoreuser is parsed. bool.Parse accepts "true" or "false"
                    // in any letter case and throws FormatException on other text such as "1".
                    bool iu = !string.IsNullOrEmpty(i) && bool.Parse(i);
                    if (HostLog.IsInfoEnabled()) HostLog.Info(
                        string.Format("EnvironmentsController.GET all Enviroments with param: {0}", q));

                    var role = Principal.GetClaim("webapi:infrastructure:role");

                    // The "all" check here ignores case and decides which role set applies. Unlike
                    // the single-item routes, a rejected role here gets 401 rather than 403.
                    if (q.Equals("all", StringComparison.InvariantCultureIgnoreCase))
                    {
                        if (!_restrictRoles.Any(r => r.Equals(role)))
                        {
                            var c = HttpStatusCode.Unauthorized;
                            if (HostLog.IsInfoEnabled()) HostLog.Info(
                                string.Format("EnvironmentsController.GET all Environments => code='{0}'", c));

                            return c;
                        }
                    }
                    else
                    {
                        if (!_allRoles.Any(r => r.Equals(role)))
                        {
                            var c = HttpStatusCode.Unauthorized;
                            if (HostLog.IsInfoEnabled()) HostLog.Info(
                                string.Format("EnvironmentsController.GET all Environments => code='{0}'", c));

                            return c;
                        }
                    }

                    var envs = Enumerable.Empty<AuthEnv>();
                    // With ignoreuser=true the data layer is asked with id 0; otherwise
                    // environments are looked up from the caller's Principal.
                    if (iu)
                    {
                        envs = _auth.GetEnvironments(0, true);
                    }
                    else
                    {
                        envs = _auth.GetEnvironments(Principal);    
                    }
                    
                    // A null result is treated as no environments, so the response becomes an
                    // empty array rather than an error.
                    if (envs == null) envs = new List<AuthEnv>();

                    IList<AuthEnv> filtered;
                    // This comparison is culture-invariant and case-sensitive: only exactly "all"
                    // keeps non-production environments. Every other q value, including "", keeps
                    // those with IsProduction set.
                    if (q.Equals("all", StringComparison.InvariantCulture))
                        filtered = envs.ToList();
                    else
                        filtered = envs.Where(e => e.IsProduction).ToList();

                    // An empty result still returns 200 with an empty list; it is only logged as a
                    // warning.
                    if (!filtered.Any() && HostLog.IsWarnEnabled())
                    {
                        HostLog.Warn(string.Format("EnvironmentsController.GET all Environments => no env found"));
                    }

                    // Non-admin callers see every listed environment with its connection string
                    // cleared.
                    if (!_restrictRoles.Any(r => r.Equals(role)))
                    {
                        foreach (var env in filtered)
                        {
                            env.ConnectionString = null;
                        }
                    }

                    if (HostLog.IsInfoEnabled()) HostLog.Info("EnvironmentsController.GET => code='OK'");
                    var res = new Response { StatusCode = HttpStatusCode.OK };

                    byte[] content;
                    if (!IsXmlRequest(this.Request))
                    {
                        // Each environment is serialized on its own and the pieces are joined into
                        // a JSON array. For example, two items give "[{...},{...}]" and no items
                        // give "[]".
                        var serialized = filtered.Select(env => env.ToJson());
                        var json = string.Format("[{0}]", string.Join(",", serialized));
                        content = Utf8Encoding.GetBytes(json);
                        res.ContentType = "application/json; charset=utf-8";
                    }
                    else
                    {
                        // The XML path serializes the whole List<AuthEnv> at once, so its root
                        // element comes from the list type.
                        content = GetXmlResponse(filtered, Utf8Encoding);
                        res.ContentType = "application/xml; charset=utf-8";
                    }

                    res.Contents = s =>
                        {
                            s.Write(content, 0, content.Length);
                            s.WriteByte((byte)'\n');
                            s.Flush();
                        };
                    res.Headers["Content-Length"] = Convert.ToString(content.Length + 1);
                    return res;
                };
            
            // Creates an environment from the form field environment_dto. Only "admin" may do
            // this; others get 403.
            Post[CreateOp, "/"] = _ =>
                {
                    HostLog.Info("EnvironmentsController.POST");

                    var role = Principal.GetClaim("webapi:infrastructure:role");

                    if (!_restrictRoles.Any(r => r.Equals(role)))
                    {
                        var c = HttpStatusCode.Forbidden;
                        HostLog.Info(string.Format("EnvironmentsController.POST all Environments => code='{0}'", c));

                        return c;
                    }

                    // formato da elaborare
                    // {
                    //      "Scope", 
                    //      "Description",
                    //      "ConnectionString",
                    //      "Provider",
                    //      "DatabaseName",
                    //      BELinesActivationDate: null, 
                    //      "BELinesActivationActive",
                    //      "IsTest",
                    //      "IsProduction"             
                    // }

                    var json = (string)this.Request.Form["environment_dto"];
                    AuthEnv env;
                    try
                    {
                        // The raw form text is handed to the data layer, which parses it and
                        // returns the stored environment. Any exception, including one from a
                        // missing field, becomes a 400 response below.
                        env = _auth.AddEnvironment(json);
                    }
                    catch (Exception ex)
                    {
                        // The error text combines the exception's HResult and Message; it is both
                        // logged and returned as a plain-text body.
                        var em = string.Format("EnvironmentsController.POST error: {0} {1}", 
                            ex.HResult, ex.Message);
                        HostLog.Error(em);

                        var bytes = System.Text.Encoding.UTF8.GetBytes(em);
                        return new Response
                            {
                                Contents = s =>
                                {
                                    s.Write(bytes, 0, bytes.Length);
                                    s.WriteByte((byte)'\n');
                                    s.Flush();
                                },
                                StatusCode = HttpStatusCode.BadRequest,
                                ContentType = "application/text; charset=utf-8"
                            };
                    }

                    byte[] jsonBytes;
                    var r = new Response();

                    if (!IsXmlRequest(this.Request)) 
                    {
                        jsonBytes = Utf8Encoding.GetBytes(env.ToJson());
                        r.ContentType = "application/json; charset=utf-8";
                    }
                    else
                    {
                        jsonBytes = GetXmlResponse(env, Utf8Encoding);
                        r.ContentType = "application/xml; charset=utf-8";
                    }

                    r.Contents = s =>
                                    {
                                        s.Write(jsonBytes, 0, jsonBytes.Length);
                                        s.WriteByte((byte)'\n');
                                        s.Flush();
                                    };

                    // With op=enable, the caller's identity name is enabled for the new
                    // environment. The outcome is only logged; the response stays 201 either way.
                    var command = (string) this.Request.Query["op"];
                    if (string.Equals(command, "enable"))
                    {
                        var success = _auth.EnableUser(env.Id, this.Principal.Identity.Name);
                        var t = string.Format("{0}", success ? "SUCCESS" : "FAILED");
                        HostLog.Info(string.Format("EnvironmentsController.EnableUser => {0}", t));
                    }

                    r.StatusCode = HttpStatusCode.Created;
                    // Location is the request path without a trailing slash plus the new id, e.g.
                    // "/auth/environments/" with id 7 gives "/auth/environments/7".
                    r.Headers.Add("Location", string.Format("{0}/{1}", Request.Url.Path.TrimEnd('/'), env.Id));
                
                    HostLog.Info(string.Format("EnvironmentsController.POST => {0}", r.StatusCode));
                    return r;
                };
            
            // Replaces an environment from the form field environment_dto. Only "admin" may do
            // this; others get 401.
            Put[UpdateOp, "/"] = _ =>
                {
                    HostLog.Info(string.Format("EnvironmentsController.PUT Environment"));

                    var role = Principal.GetClaim("webapi:infrastructure:role");

                    if (!_restrictRoles.Any(r => r.Equals(role)))
                    {
                        var c = HttpStatusCode.Unauthorized;
                        HostLog.Info(string.Format("EnvironmentsController.GET all Environments => code='{0}'", c));

                        return c;
                    }

                    var json = (string)this.Request.Form["environment_dto"];
                    AuthEnv env;
                    try
                    {
                        // The data layer parses the text and identifies the record to update. Any
                        // exception it throws becomes a 400 text response with HResult and
                        // message.
                        env = _auth.UpdateEnvironment(json);
                    }
                    catch (Exception ex)
                    {
                        var em = string.Format("EnvironmentsController.PUT error: {0} {1}",
                            ex.HResult, ex.Message);
                        HostLog.Error(em);

                        var bytes = System.Text.Encoding.UTF8.GetBytes(em);
                        return new Response
                            {
                                Contents = s =>
                                    {
                                        s.Write(bytes, 0, bytes.Length);
                                        s.WriteByte((byte) '\n');
                                        s.Flush();
                                    },
                                StatusCode = HttpStatusCode.BadRequest,
                                ContentType = "application/text; charset=utf-8"
                            };
                    }

                    byte[] jsonBytes;
                    var r = new Response();

                    if (!IsXmlRequest(this.Request)) 
                    {
                        jsonBytes = Utf8Encoding.GetBytes(env.ToJson());
                        r.ContentType = "application/json; charset=utf-8";
                    }
                    else
                    {
                        jsonBytes = GetXmlResponse(env, Utf8Encoding);
                        r.ContentType = "application/xml; charset=utf-8";
                    }

                    r.Contents = s =>
                        {
                            s.Write(jsonBytes, 0, jsonBytes.Length);
                            s.WriteByte((byte) '\n');
                            s.Flush();
                        };

                    // Success returns 200 with the updated record and a Location built from the
                    // request path and the environment id, the same way as in POST.
                    r.StatusCode = HttpStatusCode.OK;
                    r.Headers.Add("Location", string.Format("{0}/{1}", Request.Url.Path.TrimEnd('/'), env.Id));
                
                    HostLog.Info(string.Format("EnvironmentsController.PUT => {0}", r.StatusCode));
                    return r;
                };
            
            // Deletes by numeric id; only "admin" may call it. A false result and any exception
            // both become 400 through CreateBadRequestOnDeleteRequest, and success returns 200
            // with a text confirmation.
            Delete["/{id:int}"] = args =>
                {
                    if (HostLog.IsInfoEnabled()) HostLog.Info(
                        string.Format("EnvironmentController.DELETE Environment ID: {0}", args.id));

                    var role = Principal.GetClaim("webapi:infrastructure:role");

                    if (!_restrictRoles.Any(r => r.Equals(role)))
                    {
                        var c = HttpStatusCode.Forbidden;
                        if (HostLog.IsInfoEnabled()) HostLog.Info(
                            string.Format("EnvironmentController.DELETE Environment => code='{0}'", c));

                        return c;
                    }

                try
                {
                    // The cast turns the dynamic captured value into an int, which selects the
                    // id-based DeleteEnvironment overload rather than the string one.
                    var success = _auth.DeleteEnvironment((int)args.id);
                    // NOTE può essere non successo perchè id non trovato o per errori specifici

                    if (!success)
                        return CreateBadRequestOnDeleteRequest(String.Format(
                            "EnvironmentController.DELETE error for environment with <ID> '{0}'", args.id));
                    else
                    {
                        var message = String.Format(
                            "EnvironmentController.DELETE success for environment with <ID> '{0}'", args.id);
                        var jsonBytes = System.Text.Encoding.UTF8.GetBytes(message);

                        var resp = new Response
                        {
                            Contents = s =>
                            {
                                s.Write(jsonBytes, 0, jsonBytes.Length);
                                s.WriteByte((byte)'\n');
                                s.Flush();
                            },
                            StatusCode = HttpStatusCode.OK,
                            ContentType = "application/text; charset=utf-8"
                        };
                        if (HostLog.IsInfoEnabled())
                            HostLog.Info(String.Format(
                            "EnvironmentController.DELETE => {0}", resp.StatusCode));
                        return resp;
                    }
                }
                catch (Exception x)
                {
                    var emsg = String.Format("EnvironmentController.DELETE error: {0} {1}",
                        x.HResult, x.Message);
                    return CreateBadRequestOnDeleteRequest(emsg);
                }
            };
            
            // Deletes by scope text for segments not captured by the int route. The role rule,
            // status codes and error handling are the same as for the id route.
            Delete["/{scope}"] = args =>
                {
                    if (HostLog.IsInfoEnabled()) HostLog.Info(
                        string.Format("EnvironmentController.DELETE User name: {0}", args.scope));

                    var role = Principal.GetClaim("webapi:infrastructure:role");

                    if (!_restrictRoles.Any(r => r.Equals(role)))
                    {
                        var c = HttpStatusCode.Forbidden;
                        if (HostLog.IsInfoEnabled()) HostLog.Info(
                            string.Format("EnvironmentController.DELETE Environment => code='{0}'", c));

                        return c;
                    }

                    try
                    {
                        // ToString on the dynamic capture selects the string overload of
                        // DeleteEnvironment.
                        var success = _auth.DeleteEnvironment(args.scope.ToString());
                        // NOTE può essere non successo perchè id non trovato o per errori specifici

                        if (!success)
                            return CreateBadRequestOnDeleteRequest(String.Format(
                                "EnvironmentController.DELETE error for environment with <SCOPE> '{0}'", args.scope));
                        else
                        {
                            var message = String.Format(
                                "EnvironmentController.DELETE success for environment with <SCOPE> '{0}'", args.scope);
                            var jsonBytes = System.Text.Encoding.UTF8.GetBytes(message);

                            var resp = new Response
                            {
                                Contents = s =>
                                    {
                                        s.Write(jsonBytes, 0, jsonBytes.Length);
                                        s.WriteByte((byte)'\n');
                                        s.Flush();
                                    },
                                StatusCode = HttpStatusCode.OK,
                                ContentType = "application/text; charset=utf-8"
                            };
                            if (HostLog.IsInfoEnabled())
                                HostLog.Info(String.Format(
                                "EnvironmentController.DELETE => {0}", resp.StatusCode));
                            return resp;
                        }
                    }
                    catch (Exception x)
                    {
                        var emsg = String.Format("EnvironmentController.DELETE error: {0} {1}",
                            x.HResult, x.Message);
                        return CreateBadRequestOnDeleteRequest(emsg);
                    }
                };
        }

        /// <summary>
        /// Answers q=testconnection for an environment id. A connection that fails without throwing
        /// gives 200 with RetVal false and a fixed failure message. An exception gives 500 with
        /// RetVal false and an error text that includes the exception's full ToString output.
        /// </summary>
        private Response HandleTestEnvironmentConnection(int envId) 
        {
            byte[] content;

            var res = new Response { StatusCode = HttpStatusCode.OK };
            
            var resultObj = new AuthEnvTestConnection();

            try
            {
                resultObj.RetVal = _auth.TestEnvironmentConnection(envId);
                if (!resultObj.RetVal) resultObj.Error = "Connessione al database fallita.";
            }
            catch(Exception ex)
            {
                // Only the exception path changes the status code; the result body is built the
                // same way in both cases.
                res.StatusCode = HttpStatusCode.InternalServerError;
                resultObj.RetVal = false;
                resultObj.Error = String.Format("Errore nella verifica della connessione. {0}", ex);
            }

            if (!IsXmlRequest(this.Request))
            {
                var json = resultObj.ToJson();
                content = Utf8Encoding.GetBytes(json);
                res.ContentType = "application/json; charset=utf-8";
            }
            else
            {
                content = GetXmlResponse(resultObj, Utf8Encoding);
                res.ContentType = "application/xml; charset=utf-8";
            }
            res.Contents = s =>
                {
                    s.Write(content, 0, content.Length);
                    s.WriteByte((byte)'\n');
                    s.Flush();
                };
            // As in the GET routes, the length counts the trailing newline byte.
            res.Headers["Content-Length"] = Convert.ToString(content.Length + 1);
            return res;
        }

        /// <summary>
        /// Shared by both DELETE routes for false results and exceptions. It logs the message at
        /// error level when that level is enabled, then returns it as a 400 plain-text body
        /// followed by a newline.
        /// </summary>
        private Response CreateBadRequestOnDeleteRequest(String message)
        {
            if(HostLog.IsErrorEnabled())
                HostLog.Error(message);

            var jsonBytes = System.Text.Encoding.UTF8.GetBytes(message);
            var resp = new Response
            {
                Contents = s =>
                {
                    s.Write(jsonBytes, 0, jsonBytes.Length);
                    s.WriteByte((byte)'\n');
                    s.Flush();
                },
                StatusCode = HttpStatusCode.BadRequest,
                ContentType = "application/text; charset=utf-8"
            };
            return resp;
        }
    }
}
