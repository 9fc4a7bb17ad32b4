/*
 * Serves the /auth/identity routes that read, copy and store a user's claims, for callers who pass
 * a module-wide scope check and whose role claim is on a fixed list. The constructor registers one
 * handler per route, and all of them share the read-only factory and role list. Each handler
 * checks the role first, then validates its input, then calls IAuthDataFactory. The read routes
 * serialize a UserClaimsHeadDTO to JSON, or to XML when the Accept header asks for it. Every
 * written body gets one trailing newline byte, and error bodies carry the exception message with
 * status 400.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Claims;
using System.Text;
using SolnoVio.Core.Authentication.Infrastructure.DataBase;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using SolnoVio.Core.Authentication.Infrastructure.DTO;
using Nancy;
using Nancy.Responses.Negotiation;
using Newtonsoft.Json;
using WebApi.Shared;
using WebApiNancyExtensions;

namespace SolnoVio.Core.Module.Database
{
    public class IdentityModule : SecureModule
    {
        /// <summary>
        /// Single data source for lookups, clones and saves; it is set once in the constructor and
        /// never null afterwards.
        /// </summary>
        private readonly IAuthDataFactory _auth;
        /// <summary>
        /// Shared encoder so every byte body matches the charset=utf-8 declared in the content
        /// types below.
        /// </summary>
        private static readonly Encoding Utf8Encoding = Encoding.UTF8;
        
        private static bool IsXmlRequest(Request request)
        {
            if (request == null) throw new ArgumentNullException("request");
            return request.Headers.Accept.Any(t => {
                    var header = new MediaRange(t.Item1);
                    return !header.IsWildcard && header.Matches("application/xml");
                });
        }

        /// <summary>
        /// Roles allowed past each handler's check; matching is exact and case-sensitive, so
        /// "Admin" or an absent role claim matches nothing and yields 403.
        /// </summary>
        private readonly string[] _roles = new []{ "admin", "user" };
        
        /// <summary>
        /// All routes below are relative to this prefix, e.g. GET /auth/identity/42.
        /// </summary>
        public IdentityModule(IAuthDataFactory auth) : base("/auth/identity")
        {
            if (auth == null) throw new ArgumentNullException("auth");
            _auth = auth;

            // Module-wide gate: the predicate is true only when the first scope claim's value is
            // exactly webapi_admin; any later scope claims are never examined.
            this.RequiresSecurityClaimsAsync(claims =>
                {
                    var scope = claims.FirstOrDefault(cl => cl.Type.Equals("webapi:authentication:scope"));
                    return scope != null && scope.Value.Equals("webapi_admin");
                });

            // The int constraint sends numeric segments such as "42" here, while a segment such as
            // "alice" falls through to the /{name} route.
            Get["/{id:int}"] = args => {
                
                if (HostLog.IsInfoEnabled()) HostLog.Info(string.Format("IdentityModule.GET User= '{0}'", args.id));
                
                // Role check comes before input validation, so an unauthorized caller gets 403
                // even for a bad id.
                var role = Principal.GetClaim("webapi:infrastructure:role");
                if (!_roles.Any(r => r.Equals(role)))
                {
                    if (HostLog.IsInfoEnabled()) HostLog.Info(string.Format("IdentityModule.GET User => code='{0}'", HttpStatusCode.Forbidden));
                    return HttpStatusCode.Forbidden;
                }

                // Zero and negative ids are rejected with 400 before the store is queried.
                if (args.id <= 0)
                {
                    if (HostLog.IsInfoEnabled()) HostLog.Info(string.Format("IdentityModule.GET User => code='{0}'", HttpStatusCode.BadRequest));
                    return HttpStatusCode.BadRequest;
                }

                // Only the first returned user is used; an empty list means 404.
                IList<User> rest = _auth.GetUsers(int.Parse(args.id));
                if (!rest.Any())
                {
                    if (HostLog.IsInfoEnabled()) HostLog.Info(string.Format("IdentityModule.GET User not found => code='{0}'", HttpStatusCode.NotFound));
                    return HttpStatusCode.NotFound;
                }

                var user = rest[0];
                // A null claims result is replaced with an empty list so the DTO always receives a
                // list.
                IList<UserClaims> userClaimses= _auth.GetIdentityUser(user.Id) ?? new List<UserClaims>(0);
                if (HostLog.IsInfoEnabled()) HostLog.Info("IdentityModule.GET => code='OK'");
                var response = new Response {StatusCode = HttpStatusCode.OK};
                
                // The DTO also receives the factory, alongside the user and its claims.
                var dto = new UserClaimsHeadDTO(_auth, rest[0], userClaimses);
                var result = JsonConvert.SerializeObject(dto);
                byte[] body;
                if (!IsXmlRequest(Request))
                {
                    body = Utf8Encoding.GetBytes(result);
                    response.ContentType = "application/json; charset=utf-8";
                }
                else
                {
                    // Wraps the JSON under an XML declaration and a single root property, so
                    // DeserializeXmlNode yields a one-root document; e.g. result {"Id":1} becomes
                    // <?xml version="1.0"
                    // standalone="no"?><UserClaimsHeadDto><Id>1</Id></UserClaimsHeadDto>.
                    var xmldoc = "{ \"?xml\": { \"@version\": \"1.0\", \"@standalone\": \"no\" }, " +
                             "\"UserClaimsHeadDto\": " + result + "}";
                    var node = JsonConvert.DeserializeXmlNode(xmldoc);
                    body = Utf8Encoding.GetBytes(node.OuterXml);
                    response.ContentType = "application/xml; charset=utf-8";
                }

                // Writes the prepared bytes, then a newline (byte 10), then flushes.
                response.Contents = s =>
                    {
                        s.Write(body, 0, body.Length);
                        s.WriteByte(10);
                        s.Flush();
                    };
                
                // The +1 counts the trailing newline written above, e.g. a 120-byte body is sent
                // with Content-Length 121; the two must change together.
                response.Headers["Content-Length"] = Convert.ToString(body.Length + 1);

                return response;
            };

            // Same flow as the id route, but the user is looked up by name, and no value check is
            // made before the query.
            Get["/{name}"] = args => {

                if (HostLog.IsInfoEnabled()) HostLog.Info(string.Format("IdentityModule.GET User name '{0}'", args.name));

                var role = Principal.GetClaim("webapi:infrastructure:role");
                if (!_roles.Any(r => r.Equals(role)))
                {
                    if (HostLog.IsInfoEnabled()) HostLog.Info(string.Format("IdentityModule.GET User => code='{0}'", HttpStatusCode.Forbidden));
                    return HttpStatusCode.Forbidden;
                }
                
                // The string overload of GetUsers is used here, and its result is cast so it can
                // be indexed.
                var users = (IList<User>) _auth.GetUsers(args.name.ToString());
                if (!users.Any())
                {
                    if (HostLog.IsInfoEnabled()) HostLog.Info(string.Format("IdentityModule.GET User => code='{0}'", HttpStatusCode.NotFound));
                    return HttpStatusCode.NotFound;
                }

                // Claims are loaded for the first matching user only.
                IList<UserClaims> userClaimses = _auth.GetIdentityUser(users[0].Id);
                
                if (HostLog.IsInfoEnabled()) HostLog.Info("IdentityModule.GET => code='OK'");
                var response = new Response { StatusCode = HttpStatusCode.OK };
                var dto = new UserClaimsHeadDTO(_auth, users[0], userClaimses);
                var result = JsonConvert.SerializeObject(dto);

                byte[] body;
                if (!IsXmlRequest(Request))
                {
                    body = Utf8Encoding.GetBytes(result);
                    response.ContentType = "application/json; charset=utf-8";
                }
                else
                {
                    var xmldoc = "{ \"?xml\": { \"@version\": \"1.0\", \"@standalone\": \"no\" }, " +
                                 "\"UserClaimsHeadDto\": " + result + "}";
                    var node = JsonConvert.DeserializeXmlNode(xmldoc);
                    body = Utf8Encoding.GetBytes(node.OuterXml);
                    response.ContentType = "application/xml; charset=utf-8";
                }

                response.Contents = s =>
                    {
                        s.Write(body, 0, body.Length);
                        s.WriteByte(10);
                        s.Flush();
                    };

                response.Headers["Content-Length"] = Convert.ToString(body.Length + 1);

                return response;
            };
            
            // Copies claims from one user to another by id; the response starts as 200 and every
            // error branch rewrites it to 400 with a message body.
            Post["/clone"] = _ =>
                {
                    var response = new Response { StatusCode = HttpStatusCode.OK };
                    
                    var role = Principal.GetClaim("webapi:infrastructure:role");
                    if (!_roles.Any(r => r.Equals(role)))
                    {
                        if (HostLog.IsInfoEnabled()) HostLog.Info(string.Format("IdentityModule.CLONE User => code='{0}'", HttpStatusCode.Forbidden));
                        return HttpStatusCode.Forbidden;
                    }

                    int sourceId;
                    try
                    {
                        // A missing or empty field throws with the message "Source User ID", and
                        // non-numeric text makes int.Parse throw; either way the catch below
                        // returns the message as the body.
                        if (string.IsNullOrEmpty(Request.Form["source_id"])) throw new InvalidOperationException("Source User ID");
                        sourceId = int.Parse(Request.Form["source_id"]);
                    }
                    catch (Exception e)
                    {
                        response.StatusCode = HttpStatusCode.BadRequest;
                        var body = Utf8Encoding.GetBytes(e.Message);
                        response.ContentType = "html/text; charset=utf-8";
                        response.Contents = s =>
                            {
                                s.Write(body, 0, body.Length);
                                s.WriteByte(10);
                                s.Flush();
                            };
                        return response;
                    }

                    // Parsed the same way as the source id, with its own message on a missing
                    // field.
                    int targhetId;
                    try
                    {
                        if (string.IsNullOrEmpty(Request.Form["target_id"]))
                            throw new InvalidOperationException("Targhet User ID");
                        targhetId = int.Parse(Request.Form["target_id"]);
                    }
                    catch (Exception e)
                    {
                        response.StatusCode = HttpStatusCode.BadRequest;
                        var body = Utf8Encoding.GetBytes(e.Message);
                        response.ContentType = "html/text; charset=utf-8";
                        response.Contents = s =>
                            {
                                s.Write(body, 0, body.Length);
                                s.WriteByte(10);
                                s.Flush();
                            };
                        return response;
                    }

                    try
                    {
                        // Identical ids are rejected before the store is called, e.g. source_id=5
                        // with target_id=5 gives 400.
                        if(sourceId == targhetId) throw new System.IO.InvalidDataException("Source User ID can't equal Tagher User ID !");
                    }
                    catch (Exception e)
                    {
                        response.StatusCode = HttpStatusCode.BadRequest;
                        var body = Utf8Encoding.GetBytes(e.Message);
                        response.ContentType = "html/text; charset=utf-8";
                        response.Contents = s =>
                            {
                                s.Write(body, 0, body.Length);
                                s.WriteByte(10);
                                s.Flush();
                            };
                        return response;
                    }

                    // clone
                    if (HostLog.IsInfoEnabled()) HostLog.Info(string.Format("IdentityModule.CLONE from User ID: '{0}' to User ID: {1}", sourceId, targhetId));
                    try
                    {
                        // On success the response stays 200 with no body written.
                        _auth.CloneIdentityUser(sourceId, targhetId);
                    }
                    catch (System.Reflection.TargetException e)
                    {
                        response.StatusCode = HttpStatusCode.BadRequest;
                        var body = Utf8Encoding.GetBytes(e.Message);
                        response.ContentType = "html/text; charset=utf-8";
                        response.Contents = s =>
                            {
                                s.Write(body, 0, body.Length);
                                s.WriteByte(10);
                                s.Flush();
                            };
                    }
                    catch (Exception e)
                    {
                        response.StatusCode = HttpStatusCode.BadRequest;
                        var body = Utf8Encoding.GetBytes(e.Message);
                        response.ContentType = "html/text; charset=utf-8";
                        response.Contents = s =>
                            {
                                s.Write(body, 0, body.Length);
                                s.WriteByte(10);
                                s.Flush();
                            };
                    }
                    
                    // Logs the final status, 200 or 400, for the clone.
                    if (HostLog.IsInfoEnabled()) HostLog.Info(string.Format("IdentityModule.CLONE => code='{0}'", response.StatusCode));

                    return response;
                };
            
            // Saves claims sent as JSON in the identity_dto form field; the route id is only
            // logged, and which user is updated comes from the deserialized DTO.
            Put["/{id:int}"] = args =>
            {
                var response = new Response { StatusCode = HttpStatusCode.OK };

                var role = Principal.GetClaim("webapi:infrastructure:role");
                if (!_roles.Any(r => r.Equals(role)))
                {
                    if (HostLog.IsInfoEnabled()) HostLog.Info(string.Format("IdentityModule.CLONE User => code='{0}'", HttpStatusCode.Forbidden));
                    return HttpStatusCode.Forbidden;
                }
                
                string user;
                try
                {
                    // A missing or empty field becomes a 400 whose body is this message.
                    if (string.IsNullOrEmpty(Request.Form["identity_dto"]))
                        throw new InvalidOperationException("Identity DTO not found on request!");
                    user = Request.Form["identity_dto"];
                }
                catch (Exception e)
                {
                    response.StatusCode = HttpStatusCode.BadRequest;
                    var body = Utf8Encoding.GetBytes(e.Message);
                    response.ContentType = "html/text; charset=utf-8";
                    response.Contents = s =>
                        {
                            s.Write(body, 0, body.Length);
                            s.WriteByte(10);
                            s.Flush();
                        };
                    return response;
                }
                
                if (HostLog.IsInfoEnabled()) HostLog.Info(string.Format("IdentityModule.PUT for User ID: '{0}'", args.id));
                try
                {
                    // Malformed JSON throws here and is caught below as 400, so nothing is saved.
                    var dto = JsonConvert.DeserializeObject<UserClaimsHeadDTO>(user);
                    _auth.SaveIdentityUser(dto);
                }
                catch (System.Reflection.TargetException e)
                {
                    response.StatusCode = HttpStatusCode.BadRequest;
                    var body = Utf8Encoding.GetBytes(e.Message);
                    response.ContentType = "html/text; charset=utf-8";
                    response.Contents = s =>
                        {
                            s.Write(body, 0, body.Length);
                            s.WriteByte(10);
                            s.Flush();
                        };
                }
                catch (Exception e)
                {
                    response.StatusCode = HttpStatusCode.BadRequest;
                    var body = Utf8Encoding.GetBytes(e.Message);
                    response.ContentType = "html/text; charset=utf-8";
                    response.Contents = s =>
                        {
                            s.Write(body, 0, body.Length);
                            s.WriteByte(10);
                            s.Flush();
                        };
                }
                // Records the outcome, 200 on a successful save or 400 otherwise.
                HostLog.Info(string.Format("IdentityModule.PUT => code='{0}'", response.StatusCode));
                return response;
            };
        }
    }
}
