/*
 * Serves claim records over HTTP under /auth/claims. Claims can be read by numeric id, by type or
 * all at once, created and updated from a posted form field, and deleted by id or by type. Every
 * route hands storage work to the IAuthDataFactory given to the constructor and turns the result
 * into a Nancy Response. GET, POST and PUT choose XML or JSON from the Accept header through
 * IsXmlRequest, and serialize with GetXmlResponse or each claim's ToJson. Every body is UTF-8 with
 * one newline byte after it. The constructor first registers a module-wide scope predicate, and
 * the three GET routes also test a role claim against a fixed list.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml;
using SolnoVio.Core.Authentication.Infrastructure.DataBase;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using Nancy;
using Nancy.ModelBinding;
using Nancy.Responses.Negotiation;
using Nancy.Security;
using WebApi.Shared;
using WebApiNancyExtensions;
using System.Runtime.Serialization;

namespace SolnoVio.Core.Module.Database 
{
    /// <summary>
    /// The constructor passes "/auth/claims" to the base class and registers every route itself, so
    /// each route path below is relative to that prefix, and the class exposes no other public
    /// members.
    /// </summary>
    public class ClaimsModule : SecureModule
    {
        /// <summary>
        /// Shared by GetBytes, which writes no byte-order mark, and by the StreamWriter in
        /// GetXmlResponse, which writes the UTF-8 mark at the start of an empty stream; so JSON
        /// bodies begin directly with '{' or '[' while XML bodies begin with three mark bytes.
        /// </summary>
        private static readonly Encoding Utf8Encoding = Encoding.UTF8;
        /// <summary>
        /// Used by every route; it is set once in the constructor, after the null check, and route
        /// lambdas only read it when a request arrives.
        /// </summary>
        private readonly IAuthDataFactory _auth;

        private static Boolean IsXmlRequest(Request request) 
        {
            if (request == null) 
            {
                throw new ArgumentNullException("request");
            }

            return request.Headers.Accept.Any(t => !((MediaRange)t.Item1).IsWildcard && ((MediaRange)t.Item1).Matches("application/xml"));
        }

        /// <summary>
        /// Serializes obj with a DataContractSerializer built for its runtime type rather than
        /// Object, so a single claim and a list of claims get different root elements. The result
        /// includes the byte-order mark written by the StreamWriter, and its length is what the GET
        /// routes put in Content-Length.
        /// </summary>
        private static Byte[] GetXmlResponse(Object obj, Encoding encoding) 
        {
            if (obj == null) 
            {
                throw new ArgumentNullException("obj");
            }

            if (encoding == null) 
            {
                throw new ArgumentNullException("encoding");
            }

            Byte[] bytes;
            using (var stream = new MemoryStream())
            {
                using (var writer = new StreamWriter(stream, encoding))
                {
                    var serializer = new DataContractSerializer(obj.GetType());
                    // The XmlTextWriter is innermost so it is disposed, and its buffered output
                    // flushed through the StreamWriter, before the stream is read; reading before
                    // the using blocks close would return a short or empty document.
                    using (var tw = new XmlTextWriter(writer))
                    {
                        serializer.WriteObject(tw, obj);
                    }
                }

                // By this point the StreamWriter has closed the MemoryStream; ToArray still works
                // on a closed MemoryStream, which is why the copy is taken here and not inside the
                // writer blocks.
                bytes = stream.ToArray();
            }

            return bytes;
        }

        /// <summary>
        /// Role values the GET routes accept; each test uses string Equals, so matching is exact
        /// and case-sensitive and "Admin" is refused.
        /// </summary>
        private readonly String[] _roles = { "admin", "user" };

        public ClaimsModule(IAuthDataFactory auth)
            : base("/auth/claims")
        {


            // The null check runs before any route is registered, so a module is never built with
            // routes that would dereference a missing factory.
            if (auth == null) 
            {
                throw new ArgumentNullException("auth");
            }

            _auth = auth;

            // The predicate looks only at the first claim typed "webapi:authentication:scope" and
            // returns true only when its value is exactly "webapi_admin". With no such claim it
            // returns false; with duplicates, a later claim holding the right value does not help
            // if the first one differs.
            this.RequiresSecurityClaimsAsync(claims =>
                                                 {
                                                     var scope =
                                                         claims.FirstOrDefault(
                                                             cl =>
                                                             cl.Type.Equals(
                                                                 "webapi:authentication:scope"));

                                                     return scope != null && scope.Value.Equals("webapi_admin");
                                                 });

            #region Claim

            // Gets a single claim by id
            Get["/{id:int}"] = args =>
                                   {

                                       // Reads one claim by numeric id. A purely numeric segment
                                       // such as /auth/claims/5 is taken by this int-constrained
                                       // route; other text falls to the {type} route. Each log
                                       // call in this file is wrapped in an IsInfoEnabled or
                                       // IsErrorEnabled check, so the message is only formatted
                                       // when that level is on.
                                       if (HostLog.IsInfoEnabled())
                                       {
                                           HostLog.Info(
                                               string.Format(
                                                   "ClaimsModule.GET Claim= '{0}'",
                                                   args.id));
                                       }

                                       // The role test runs before the id is checked or the store
                                       // is queried, so a caller with a missing (null) or unlisted
                                       // role always gets 403 here, whatever the id.
                                       var role = Principal.GetClaim("webapi:infrastructure:role");
                                       if (! _roles.Any(r => r.Equals(role)))
                                       {
                                           var forbiddenListing = (HttpStatusCode) 403;

                                           if (HostLog.IsInfoEnabled())
                                           {
                                               HostLog.Info(string.Format("ClaimsModule.GET Claim => code='{0}'",
                                                                          forbiddenListing));
                                           }

                                           return forbiddenListing;
                                       }

                                       // Ids at or below zero never reach the store;
                                       // /auth/claims/0 answers 404, the same code as an id with
                                       // no row.
                                       if (args.id <= 0)
                                       {
                                           var codeNotFound = (HttpStatusCode)404;

                                           if (HostLog.IsInfoEnabled())
                                           {
                                               HostLog.Info(string.Format("ClaimsModule.GET Claim => code='{0}'",
                                                                          codeNotFound));
                                           }
                                           return codeNotFound;
                                       }

                                       // A null result from GetClaims is replaced by an empty
                                       // list, so the next check answers 404 instead of throwing.
                                       IList<AuthClaim> rows = _auth.GetClaims(int.Parse(args.id)) ?? new List<AuthClaim>(0);
                                       if (! rows.Any())
                                       {
                                           var notFound = (HttpStatusCode) 404;

                                           if (HostLog.IsInfoEnabled())
                                           {
                                               HostLog.Info(string.Format("ClaimsModule.GET Claim => code='{0}'",
                                                                          notFound));
                                           }
                                           return notFound;
                                       }

                                       // Single requires exactly one row; if the id lookup
                                       // returned two rows it would throw
                                       // InvalidOperationException instead of choosing one.
                                       var env = rows.Single();

                                       if (HostLog.IsInfoEnabled())
                                       {
                                           HostLog.Info("ClaimsModule.GET => code='OK'");
                                       }

                                       var response = new Response {StatusCode = HttpStatusCode.OK};

                                       Byte[] bytes;

                                       // JSON is the default, and XML is used only when
                                       // IsXmlRequest finds a concrete application/xml entry.
                                       if (!IsXmlRequest(Request))
                                       {
                                           var json = env.ToJson();
                                           bytes = Utf8Encoding.GetBytes(json);

                                           response.ContentType = "application/json; charset=utf-8";
                                       }
                                       else
                                       {
                                           bytes = GetXmlResponse(env, Utf8Encoding);

                                           response.ContentType = "application/xml; charset=utf-8";
                                       }


                                       // The body is written when Nancy streams the response: the
                                       // prepared bytes, then one '\n' byte, then a flush.
                                       response.Contents = s =>
                                                               {
                                                                   s.Write(bytes, 0, bytes.Length);
                                                                   s.WriteByte( (byte) '\n');
                                                                   s.Flush();
                                                               };

                                       // The extra 1 covers the trailing newline; a 40-byte JSON
                                       // body is sent with Content-Length "41".
                                       response.Headers["Content-Length"] = Convert.ToString(bytes.Length + 1);

                                       return response;
                                   };

            // Gets a single claim by type
            Get["/{type}"] = args =>
            {

                // Reads one claim by its type text. The steps match the id route, except that
                // there is no range check: any segment that is not a plain integer reaches the
                // store.
                if (HostLog.IsInfoEnabled())
                {
                    HostLog.Info(
                        string.Format(
                            "ClaimsModule.GET Claim= '{0}'",
                            args.type));
                }


                // Same role gate as the id route: a null or unlisted role answers 403 before any
                // lookup.
                var role = Principal.GetClaim("webapi:infrastructure:role");
                if (!_roles.Any(r => r.Equals(role)))
                {
                    var forbiddenListing = (HttpStatusCode)403;

                    if (HostLog.IsInfoEnabled())
                    {
                        HostLog.Info(string.Format("ClaimsModule.GET Claim => code='{0}'",
                                                   forbiddenListing));
                    }

                    return forbiddenListing;
                }

                // ToString makes the argument a string, so the string-keyed GetClaims overload is
                // called rather than the int one; a null result again becomes an empty list and
                // then 404.
                IList<AuthClaim> rows = _auth.GetClaims(args.type.ToString()) ?? new List<AuthClaim>(0);
                if (!rows.Any())
                {
                    var notFound = (HttpStatusCode)404;

                    if (HostLog.IsInfoEnabled())
                    {
                        HostLog.Info(string.Format("ClaimsModule.GET Claim => code='{0}'",
                                                   notFound));
                    }
                    return notFound;
                }

                // If the store holds more than one claim of this type, Single throws instead of
                // returning the first.
                var env = rows.Single();

                if (HostLog.IsInfoEnabled())
                {
                    HostLog.Info("ClaimsModule.GET => code='OK'");
                }

                var response = new Response { StatusCode = HttpStatusCode.OK };

                Byte[] bytes;

                if (!IsXmlRequest(Request))
                {
                    var json = env.ToJson();
                    bytes = Utf8Encoding.GetBytes(json);

                    response.ContentType = "application/json; charset=utf-8";
                }
                else
                {
                    bytes = GetXmlResponse(env, Utf8Encoding);

                    response.ContentType = "application/xml; charset=utf-8";
                }


                response.Contents = s =>
                {
                    s.Write(bytes, 0, bytes.Length);
                    s.WriteByte((byte)'\n');
                    s.Flush();
                };

                // As in the id route, the header counts the body plus the one newline byte written
                // by Contents.
                response.Headers["Content-Length"] = Convert.ToString(bytes.Length + 1);

                return response;
            };


            // Get All claims
            Get["/"] = _ =>
                             {
                                 // Lists claims as one JSON array or one XML collection; the empty
                                 // case answers 404 rather than an empty array.
                                 if (HostLog.IsInfoEnabled())
                                 {
                                     HostLog.Info("ClaimsModule.GET all Claims");
                                 }


                                 // Same role list as the other GET routes, but a refused role
                                 // answers 401 here, while the two single-claim routes answer 403.
                                 var role = Principal.GetClaim("webapi:infrastructure:role");
                                 if (! _roles.Any(r => r.Equals(role)))
                                 {
                                     var forbiddenListing = (HttpStatusCode) 401;

                                     if (HostLog.IsInfoEnabled())
                                     {
                                         HostLog.Info(string.Format("ClaimsModule.GET all Claims => code='{0}'",
                                                                    forbiddenListing));
                                     }

                                     return forbiddenListing;
                                 }

                                 // Passes 0 to the id-keyed GetClaims; the id route never forwards
                                 // 0 because it stops at values at or below zero. A null result
                                 // becomes an empty array, which the next check turns into 404.
                                 IList<AuthClaim> rows = (IList<AuthClaim>)_auth.GetClaims(0) ?? new AuthClaim[0];
                                 if (! rows.Any())
                                 {
                                     var notFound = (HttpStatusCode) 404;

                                     if (HostLog.IsInfoEnabled())
                                     {
                                         HostLog.Info(string.Format("ClaimsModule.GET all Claims => code='{0}'",
                                                                    notFound));
                                     }
                                     return notFound;
                                 }

                                 if (HostLog.IsInfoEnabled())
                                 {
                                     HostLog.Info("ClaimsModule.GET => code='OK'");
                                 }

                                 var response = new Response {StatusCode = HttpStatusCode.OK};

                                 Byte[] bytes;

                                 if (!IsXmlRequest(Request))
                                 {
                                     // Each claim is serialized on its own and joined by hand into
                                     // a JSON array; two claims give "[{...},{...}]", and one
                                     // gives "[{...}]".
                                     var jsons = rows.Select(env => env.ToJson());
                                     var json = $"[{string.Join(",", jsons)}]";
                                     bytes = Utf8Encoding.GetBytes(json);

                                     response.ContentType = "application/json; charset=utf-8";
                                 }
                                 else
                                 {
                                     // The whole list goes to GetXmlResponse, so the serializer is
                                     // built for the list's runtime type and writes a single
                                     // collection root.
                                     bytes = GetXmlResponse(rows, Utf8Encoding);

                                     response.ContentType = "application/xml; charset=utf-8";
                                 }


                                 response.Contents = s =>
                                                         {
                                                             s.Write(bytes, 0, bytes.Length);
                                                             s.WriteByte( (byte) '\n');
                                                             s.Flush();
                                                         };

                                 // Body length plus one, as in the single-claim routes.
                                 response.Headers["Content-Length"] = Convert.ToString(bytes.Length + 1);

                                 return response;
                             };


            // Add a claim
            Post["/"] = _ =>
                            {
                                // Creates a claim from the text in form field claim_dto. This
                                // route reads no role claim; the only check shown for it is the
                                // module-wide scope predicate.
                                if (HostLog.IsInfoEnabled())
                                {
                                    HostLog.Info("ClaimsModule.POST");
                                }

                                    // The form value is cast to string and handed to AddClaim
                                    // unparsed; parsing and validation happen inside the factory.
                                    var jsonEnv = (string) Request.Form["claim_dto"];

                                    AuthClaim claim;
                                    // Any exception from AddClaim becomes a 400 response whose
                                    // plain-text body holds the exception's HResult and message;
                                    // nothing is rethrown to Nancy.
                                    try
                                    {
                                        claim = _auth.AddClaim(jsonEnv);
                                    }
                                    catch (Exception exception)
                                    {
                                        var errorMessage =
                                            $"ClaimsModule.POST error: {exception.HResult} {exception.Message}";


                                        if (HostLog.IsErrorEnabled())
                                        {
                                            HostLog.Error(errorMessage);
                                        }

                                        Byte[] responseBytes = Encoding.UTF8.GetBytes(errorMessage);

                                        return new Response {
                                            Contents = s =>
                                                                   {
                                                                       s.Write(responseBytes, 0, responseBytes.Length);
                                                                       s.WriteByte((byte) '\n');
                                                                       s.Flush();
                                                                   },
                                            StatusCode = HttpStatusCode.BadRequest,
                                            ContentType = "application/text; charset=utf-8"
                                        };
                                    }

                                    // Status is left unset here and set to 201 once the body is
                                    // prepared.
                                    var response = new Response();

                                // Unlike the GET routes, this response gets no Content-Length
                                // header; only Contents, ContentType, status and Location are set.
                                Byte[] bytes;
                                if (!IsXmlRequest(Request))
                                {
                                    bytes = Utf8Encoding.GetBytes(claim.ToJson());
                                    response.ContentType = "application/json; charset=utf-8";
                                }
                                else
                                {
                                    bytes = GetXmlResponse(claim, Utf8Encoding);
                                    response.ContentType = "application/xml; charset=utf-8";
                                }

                                response.Contents = s =>
                                                        {
                                                            s.Write(bytes, 0, bytes.Length);
                                                            s.WriteByte((byte)'\n');
                                                            s.Flush();
                                                        };

                                response.StatusCode = HttpStatusCode.Created;
                                // Location is the request path without a trailing slash, then the
                                // new id: posting to /auth/claims/ and getting id 7 yields
                                // "/auth/claims/7", the address the GET id route serves.
                                response.Headers.Add("Location",
                                                     string.Format("{0}/{1}", Request.Url.Path.TrimEnd('/'), claim.Id));

                                if (HostLog.IsInfoEnabled())
                                {
                                    HostLog.Info(string.Format("ClaimsModule.POST => {0}",
                                                                    response.StatusCode));
                                }

                                return response;
                            };

            Put["/"] = args =>
                         {

                             // Updates a claim from the same claim_dto form field. Like POST, it
                             // reads no role claim and maps any exception from the factory to a
                             // 400 text response.
                             if (HostLog.IsInfoEnabled())
                             {
                                 HostLog.Info("ClaimsModule.PUT Claim");
                             }


                             var jsonEnv = (string)Request.Form["claim_dto"];

                             AuthClaim claim;
                             try
                             {
                                 // UpdateClaim receives the raw form text; the route does not take
                                 // the claim id from the URL, since "/" has no segment.
                                 claim = _auth.UpdateClaim(jsonEnv);
                             }
                             catch (Exception exception)
                             {
                                 var errorMessage =
                                     $"ClaimsModule.PUT error: {exception.HResult} {exception.Message}";


                                 if (HostLog.IsErrorEnabled())
                                 {
                                     HostLog.Error(errorMessage);
                                 }

                                 Byte[] responseBytes = Encoding.UTF8.GetBytes(errorMessage);

                                 return new Response
                                            {
                                                Contents = s =>
                                                               {
                                                                   s.Write(responseBytes, 0, responseBytes.Length);
                                                                   s.WriteByte((byte)'\n');
                                                                   s.Flush();
                                                               },
                                                StatusCode = HttpStatusCode.BadRequest,
                                                ContentType = "application/text; charset=utf-8"
                                            };
                             }
                             // The body is built exactly as in POST, in XML or JSON, with the
                             // trailing newline and no Content-Length.
                             var response = new Response();


                             Byte[] bytes;
                             if (!IsXmlRequest(Request))
                             {
                                 bytes = Utf8Encoding.GetBytes(claim.ToJson());
                                 response.ContentType = "application/json; charset=utf-8";
                             }
                             else
                             {
                                 bytes = GetXmlResponse(claim, Utf8Encoding);
                                 response.ContentType = "application/xml; charset=utf-8";
                             }

                             response.Contents = s =>
                                                     {
                                                         s.Write(bytes, 0, bytes.Length);
                                                         s.WriteByte((byte)'\n');
                                                         s.Flush();
                                                     };

                             // Answers 200, and still adds a Location header built the same way as
                             // POST, pointing at the updated claim's id.
                             response.StatusCode = HttpStatusCode.OK;
                             response.Headers.Add("Location",
                                 string.Format("{0}/{1}", Request.Url.Path.TrimEnd('/'), claim.Id));

                             if (HostLog.IsInfoEnabled())
                             {
                                 HostLog.Info(string.Format("ClaimsModule.PUT => {0}", response.StatusCode));
                             }

                             return response;
                         };

            Delete["/{id:int}"] = args =>
            {

                // Deletes by numeric id and reports, as plain text, the count that DeleteClaim
                // returns.
                if (HostLog.IsInfoEnabled())
                {
                    HostLog.Info(
                        string.Format(
                            "ClaimsModule.DELETE Claim ID: {0}",
                            args.id));
                }

                int numberOfDeletedRows;
                try
                {
                    // int.Parse runs inside the try, so a parse failure is answered with 400 just
                    // like a failure inside DeleteClaim.
                    numberOfDeletedRows = _auth.DeleteClaim(int.Parse(args.id));
                }
                catch (Exception exception)
                {
                    var errorMessage =
                        string.Format("ClaimsModule.DELETE error: {0} {1}", exception.HResult, exception.Message);

                    if (HostLog.IsErrorEnabled())
                    {
                        HostLog.Error(errorMessage);
                    }

                    // The error text is plain UTF-8, not JSON, despite the variable name; the
                    // content type says text.
                    Byte[] jsonByte = Encoding.UTF8.GetBytes(errorMessage);

                    return new Response
                               {
                                   Contents = s =>
                                                  {
                                                      s.Write(jsonByte, 0, jsonByte.Length);
                                                      s.WriteByte((byte)'\n');
                                                      s.Flush();
                                                  },
                                   StatusCode = HttpStatusCode.BadRequest,
                                   ContentType = "application/text; charset=utf-8"
                               };
                }

                // The status is 200 whatever the count: a delete that matched nothing answers 200
                // with "number of row: 0".
                var responseText = string.Format("ClaimsModule.DELETE Claim number of row: {0}",
                                                  numberOfDeletedRows);
                Byte[] responseJson = Encoding.UTF8.GetBytes(responseText);

                var response = new Response
                                   {
                                       Contents = s =>
                                                      {
                                                          s.Write(responseJson, 0, responseJson.Length);
                                                          s.WriteByte((byte)'\n');
                                                          s.Flush();
                                                      },
                                       StatusCode = HttpStatusCode.OK,
                                       ContentType = "application/text; charset=utf-8"
                                   };

                if (HostLog.IsInfoEnabled())
                {
                    HostLog.Info(string.Format("ClaimsModule.DELETE => {0}",
                                                    response.StatusCode));
                }

                return response;
            };


            Delete["/{type}"] = args =>
            {

                // Deletes by a text segment. A plain integer is routed to the int-constrained
                // delete above, and any other segment is passed as-is to the string overload of
                // DeleteClaim.
                if (HostLog.IsInfoEnabled())
                {
                    HostLog.Info(
                        string.Format(
                            "ClaimsModule.DELETE Claim scope: {0}",
                            args.type));
                }

                int numberOfDeletedRows;
                try
                {
                    // ToString selects the string overload; any exception from the factory becomes
                    // a 400 with the HResult and message.
                    numberOfDeletedRows = _auth.DeleteClaim(args.type.ToString());
                }
                catch (Exception exception)
                {
                    var errorMessage =
                        string.Format("ClaimsModule.DELETE error: {0} {1}", exception.HResult, exception.Message);

                    if (HostLog.IsErrorEnabled())
                    {
                        HostLog.Error(errorMessage);
                    }

                    Byte[] jsonByte = Encoding.UTF8.GetBytes(errorMessage);

                    return new Response
                    {
                        Contents = s =>
                        {
                            s.Write(jsonByte, 0, jsonByte.Length);
                            s.WriteByte((byte)'\n');
                            s.Flush();
                        },
                        StatusCode = HttpStatusCode.BadRequest,
                        ContentType = "application/text; charset=utf-8"
                    };
                }

                // As with the id delete, a count of zero still yields 200, so callers must read
                // the number in the body to learn whether anything was removed.
                var responseText = string.Format("ClaimsModule.DELETE Claim number of row: {0}",
                                                  numberOfDeletedRows);
                Byte[] responseJson = Encoding.UTF8.GetBytes(responseText);

                var response = new Response
                {
                    Contents = s =>
                    {
                        s.Write(responseJson, 0, responseJson.Length);
                        s.WriteByte((byte)'\n');
                        s.Flush();
                    },
                    StatusCode = HttpStatusCode.OK,
                    ContentType = "application/text; charset=utf-8"
                };

                if (HostLog.IsInfoEnabled())
                {
                    HostLog.Info(string.Format("ClaimsModule.DELETE => {0}",
                                                    response.StatusCode));
                }

                return response;
            };

            #endregion
        }

    }
}
