/*
 * Serves the /auth/users HTTP endpoints, which read, create, update and delete user records
 * through an injected IAuthDataFactory; every route is a lambda registered in the constructor. The
 * read routes first check a role claim against _roles, then query the factory and treat a null
 * result as an empty list, so one not-found path covers both. User payloads are JSON by default,
 * or DataContractSerializer XML when IsXmlRequest finds an explicit application/xml Accept entry,
 * and are written with a trailing newline. The write and delete routes turn any factory exception
 * into a 400 text response carrying the exception's HResult and message.
 */
using SolnoVio.Core.Authentication.Infrastructure.DataBase;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using Nancy;
using Nancy.Responses.Negotiation;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Claims;
using System.Text;
using System.Runtime.Serialization;
using System.Xml;
using WebApi.Shared;
using WebApiNancyExtensions;

namespace SolnoVio.Core.Module.Database
{
	public class UsersModule : SecureModule
	{
		/// <summary>
		/// Shared by every JSON and XML body, matching the charset=utf-8 label set on each
		/// Content-Type.
		/// </summary>
		static readonly Encoding Utf8Encoding = Encoding.UTF8;

		/// <summary>
		/// Assigned once in the constructor after a null check, so the route lambdas can use it
		/// without guarding.
		/// </summary>
		readonly IAuthDataFactory _auth;

		static bool IsXmlRequest(Request request)
		{
			if (request == null)
				throw new ArgumentNullException("request");

			return
				request.Headers.Accept.Any(
					t => {
						var range = new MediaRange(t.Item1);
						return !range.IsWildcard && range.Matches("application/xml");
					});
		}

		/// <summary>
		/// Serializes obj with a DataContractSerializer built for its runtime type and returns the
		/// encoded bytes; the caller puts them into the response body.
		/// </summary>
		static byte[] GetXmlResponse(object obj, Encoding encoding)
		{
			if (obj == null)
				throw new ArgumentNullException("obj");
			if (encoding == null)
				throw new ArgumentNullException("encoding");
			byte[] result;

			using (var memoryStream = new MemoryStream())
			{
				using (var sw = new StreamWriter(memoryStream, encoding))
				{
					var ms = new DataContractSerializer(obj.GetType());

					using (var xtw = new XmlTextWriter(sw))
						ms.WriteObject(xtw, obj);
				}

				// The using blocks above have already disposed the XML and stream writers, which
				// pushes their buffered text into memoryStream; ToArray still works on a closed
				// MemoryStream.
				result = memoryStream.ToArray();
			}

			return result;
		}

		/// <summary>
		/// Role claim values allowed on the GET routes; the comparison is exact and case-sensitive,
		/// and a missing (null) role matches neither.
		/// </summary>
		readonly string[] _roles = new[] { "admin", "user" };

		/// <summary>
		/// The base path makes every route pattern below relative to /auth/users.
		/// </summary>
		public UsersModule(IAuthDataFactory auth)
			: base("/auth/users")
		{
			if (auth == null)
				throw new ArgumentNullException("auth");

			_auth = auth;

			// Passes only when a webapi:authentication:scope claim exists with the exact value
			// webapi_admin; FirstOrDefault means only the first such claim is checked.
			this.RequiresSecurityClaimsAsync(claims => {
				Claim scopeClaim = claims.FirstOrDefault(cl => cl.Type.Equals("webapi:authentication:scope"));
				return scopeClaim != null && scopeClaim.Value.Equals("webapi_admin");
			});

			// Route for /auth/users/{number}; the int constraint keeps non-numeric segments out of
			// this handler.
			Get["/{id:int}"] = args => {
				if (HostLog.IsInfoEnabled())
					HostLog.Info($"UsersModule.GET User= '{args.id}'");

				// Get return code
				string role = Principal.GetClaim("webapi:infrastructure:role");
				// Any role outside _roles is answered with 403 before the data layer is touched.
				if (!_roles.Any(r => r.Equals(role)))
				{
					var forbBadReq = HttpStatusCode.Forbidden;
					if (HostLog.IsInfoEnabled())
						HostLog.Info($"UsersModule.GET User => code='{forbBadReq}'");
					return forbBadReq;
				}
				#region Request

				// Check presents request
				if (args.id <= 0) // missing parameter
				{
					// Id 0 is the value the list route passes to GetUsers, so this guard keeps
					// /auth/users/0 from reaching that same lookup; it answers 404 instead.
					var badReq = HttpStatusCode.NotFound;
					if (HostLog.IsInfoEnabled())
						HostLog.Info($"UsersModule.GET User => code='{badReq}'");
					return badReq;
				}

				// Transfer data to Core 
				IList<User> users = _auth.GetUsers(int.Parse(args.id)) ?? new List<User>(0);
				#endregion

				// Get return code
				if (!users.Any())
				{
					// A null result from GetUsers has already become an empty list, so both null
					// and no match end here as 404.
					var notFound = HttpStatusCode.NotFound;
					if (HostLog.IsInfoEnabled())
						HostLog.Info($"UsersModule.GET User => code='{notFound}'");
					return notFound;
				}

				// Single expects exactly one matching user; a lookup that returns two or more
				// throws here instead of choosing one.
				var ok = users.Single();
				if (HostLog.IsInfoEnabled())
					HostLog.Info("UsersModule.GET => code='OK'");
				var response = new Response {
					StatusCode = HttpStatusCode.OK
				};
				byte[] jsonBytes;
				// The same byte variable carries XML on the else branch; only ContentType tells
				// the client which format it got.
				if (!IsXmlRequest(Request))
				{
					string userJeson = ok.ToJson();
					jsonBytes = Utf8Encoding.GetBytes(userJeson);

					response.ContentType = "application/json; charset=utf-8";
				}
				else
				{  // xml
					jsonBytes = GetXmlResponse(ok, Utf8Encoding);
					response.ContentType = "application/xml; charset=utf-8";
				}
				// The delegate runs later, when Nancy writes the body. It appends one newline byte
				// after the payload, which is why Content-Length below adds one.
				response.Contents = s => {
					s.Write(jsonBytes, 0, jsonBytes.Length);
					s.WriteByte((byte)'\n');
					s.Flush();
				};
				// Counts the payload plus the newline: a 42-byte JSON user gives a Content-Length
				// of 43.
				response.Headers["Content-Length"] = Convert.ToString(jsonBytes.Length + 1);

				return response;
			};

			// Receives segments that the int-constrained route cannot take and looks users up by
			// the raw name string.
			Get["/{name}"] = args => {
				if (HostLog.IsInfoEnabled())
					HostLog.Info($"UsersModule.GET User name '{args.name}'");

				// Get return code
				string role = Principal.GetClaim("webapi:infrastructure:role");
				if (!_roles.Any(r => r.Equals(role)))
				{
					var forbBadReq = HttpStatusCode.Forbidden;
					if (HostLog.IsInfoEnabled())
						HostLog.Info($"UsersModule.GET User => code='{forbBadReq}'");
					return forbBadReq;
				}
				#region Request

				// Transfer data to Core 
				IList<User> users = _auth.GetUsers(args.name.ToString()) ?? new List<User>(0);
				#endregion

				// Get return code
				if (!users.Any())
				{
					var notFound = HttpStatusCode.NotFound;
					if (HostLog.IsInfoEnabled())
						HostLog.Info($"UsersModule.GET User => code='{notFound}'");
					return notFound;
				}

				// As in the id route, more than one user matching the name makes Single throw.
				var ok = users.Single();
				if (HostLog.IsInfoEnabled())
					HostLog.Info("UsersModule.GET => code='OK'");
				var response = new Response {
					StatusCode = HttpStatusCode.OK
				};
				byte[] jsonBytes;
				if (!IsXmlRequest(Request))
				{
					string userJeson = ok.ToJson();
					jsonBytes = Utf8Encoding.GetBytes(userJeson);

					response.ContentType = "application/json; charset=utf-8";
				}
				else
				{  // xml
					jsonBytes = GetXmlResponse(ok, Utf8Encoding);
					response.ContentType = "application/xml; charset=utf-8";
				}
				response.Contents = s => {
					s.Write(jsonBytes, 0, jsonBytes.Length);
					s.WriteByte((byte)'\n');
					s.Flush();
				};
				response.Headers["Content-Length"] = Convert.ToString(jsonBytes.Length + 1);

				return response;
			};

			// Lists all users by calling GetUsers with 0.
			Get["/"] = _ => {
				if (HostLog.IsInfoEnabled())
					HostLog.Info("UsersModule.GET all Users");

				// Get return code
				string role = Principal.GetClaim("webapi:infrastructure:role");
				if (!_roles.Any(r => r.Equals(role)))
				{
					// Here a role outside _roles yields 401 rather than the 403 used by the
					// single-user routes.
					var forbBadReq = HttpStatusCode.Unauthorized;
					if (HostLog.IsInfoEnabled())
						HostLog.Info($"UsersModule.GET all Users => code='{forbBadReq}'");
					return forbBadReq;
				}
				#region Request

				// Transfer data to Core 
				IList<User> users = _auth.GetUsers(0) ?? new List<User>(0);
				#endregion

				// Get return code
				if (!users.Any())
				{
					// Empty and null results both end as 404, so the list route never returns an
					// empty array.
					HttpStatusCode notFound = HttpStatusCode.NotFound;
					if (HostLog.IsInfoEnabled())
						HostLog.Info($"UsersModule.GET all Users => code='{notFound}'");
					return notFound;
				}

				if (HostLog.IsInfoEnabled())
					HostLog.Info("UsersModule.GET => code='OK'");
				var response = new Response {
					StatusCode = HttpStatusCode.OK
				};
				byte[] jsonBytes;
				if (!IsXmlRequest(Request))
				{
					// Each user's JSON is joined with commas inside brackets: two users give
					// [{...},{...}]. An empty list never gets this far.
					IEnumerable<string> usersJeson = users.Select((User u) => u.ToJson());
					string allUserJeson = $"[{String.Join(",", usersJeson)}]";
					jsonBytes = Utf8Encoding.GetBytes(allUserJeson);

					response.ContentType = "application/json; charset=utf-8";
				}
				else
				{  // xml
					// Serializes the list object itself, so the XML root follows the list's
					// runtime type rather than User.
					jsonBytes = GetXmlResponse(users, Utf8Encoding);
					response.ContentType = "application/xml; charset=utf-8";
				}
				response.Contents = s => {
					s.Write(jsonBytes, 0, jsonBytes.Length);
					s.WriteByte((byte)'\n');
					s.Flush();
				};
				response.Headers["Content-Length"] = Convert.ToString(jsonBytes.Length + 1);

				return response;
			};

			// Creates a user from the user_dto form field, whose raw string is handed unchanged to
			// AddUser.
			Post["/"] = _ => {
				if (HostLog.IsInfoEnabled())
					HostLog.Info("UsersModule.POST");
				#region Request

				// Transfer data to Core 
				string user_dto = (string)Request.Form["user_dto"];
				byte[] jsonBytes;
				User user;
				try {
					user = _auth.AddUser(user_dto);
				}
				catch (Exception ex) {
					// The HResult and message of any exception from AddUser become both the log
					// line and the 400 body.
					string err2 = $"UsersModule.POST error: {ex.HResult} {ex.Message}";
					HostLog.Error(err2);
					jsonBytes = System.Text.Encoding.UTF8.GetBytes(err2);
					var response = new Response {
						Contents = s => {
							s.Write(jsonBytes, 0, jsonBytes.Length);
							s.WriteByte((byte)'\n');
							s.Flush();
						},
						StatusCode = HttpStatusCode.BadRequest,
						ContentType = "application/text; charset=utf-8"
					};
					return response;
				}
				#endregion

				// Reached only when AddUser returned, so user is assigned on every path that gets
				// here.
				var response2 = new Response();
				if (!IsXmlRequest(Request)) {
					jsonBytes = Utf8Encoding.GetBytes(user.ToJson());
					response2.ContentType = "application/json; charset=utf-8";
				}
				else {
					jsonBytes = GetXmlResponse(user, Utf8Encoding);
					response2.ContentType = "application/xml; charset=utf-8";
				}
				response2.Contents = s => {
					s.Write(jsonBytes, 0, jsonBytes.Length);
					s.WriteByte((byte)'\n');
					s.Flush();
				};
				response2.StatusCode = HttpStatusCode.Created;
				// TrimEnd avoids a double slash: path /auth/users/ with Id 7 gives Location
				// /auth/users/7.
				response2.Headers.Add("Location", $"{Request.Url.Path.TrimEnd('/')}/{user.Id}");

				if (HostLog.IsInfoEnabled())
					HostLog.Info($"UsersModule.POST => {response2.StatusCode}");
				return response2;

			};

			// Updates a user from the user_dto form field; the form value, not the URL, identifies
			// the record.
			Put["/"] = args => {
				if (HostLog.IsInfoEnabled())
					HostLog.Info("UsersModule.PUT User");
				#region Request

				// Transfer data to Core 
				string user_dto = (string)Request.Form["user_dto"];
				byte[] jsonBytes;
				User user;
				try {
					user = _auth.UpdateUser(user_dto);
				}
				catch (Exception ex) {
					// Unlike POST, this error is logged only when error logging is enabled, but
					// the 400 body is built either way.
					string err2 = $"UsersModule.PUT error: {ex.HResult} {ex.Message}";
					if (HostLog.IsErrorEnabled())
						HostLog.Error(err2);
					jsonBytes = System.Text.Encoding.UTF8.GetBytes(err2);
					var response = new Response {
						Contents = s => {
							s.Write(jsonBytes, 0, jsonBytes.Length);
							s.WriteByte((byte)'\n');
							s.Flush();
						},
						StatusCode = HttpStatusCode.BadRequest,
						ContentType = "application/text; charset=utf-8"
					};
					return response;
				}
				#endregion

				var response2 = new Response();
				if (!IsXmlRequest(Request)) {
					jsonBytes = Utf8Encoding.GetBytes(user.ToJson());
					response2.ContentType = "application/json; charset=utf-8";
				}
				else {
					jsonBytes = GetXmlResponse(user, Utf8Encoding);
					response2.ContentType = "application/xml; charset=utf-8";
				}
				response2.Contents = s => {
					s.Write(jsonBytes, 0, jsonBytes.Length);
					s.WriteByte((byte)'\n');
					s.Flush();
				};
				// Returns 200 rather than 201, yet still sends a Location pointing at the updated
				// user.
				response2.StatusCode = HttpStatusCode.OK;
				response2.Headers.Add("Location", $"{Request.Url.Path.TrimEnd('/')}/{user.Id}");

				if (HostLog.IsInfoEnabled())
					HostLog.Info($"UsersModule.PUT => {response2.StatusCode}");
				return response2;

			};

			// Deletes by numeric id and reports how many rows the data layer says it removed.
			Delete["/{id:int}"] = args => {
				if (HostLog.IsInfoEnabled())
					HostLog.Info($"UsersModule.DELETE User ID: {args.id}");
				#region Request
				// Transfer data to Core 
				byte[] jsonBytes;
				int numRow;
				try
				{
					// Parse and delete failures both land in the catch below and become a 400 text
					// response.
					numRow = _auth.DeleteUser(int.Parse(args.id));
				}
				catch (Exception ex)
				{
					string err3 = $"UsersModule.DELETE error: {ex.HResult} {ex.Message}";
					if (HostLog.IsErrorEnabled())
						HostLog.Error(err3);
					jsonBytes = System.Text.Encoding.UTF8.GetBytes(err3);
					var response = new Response {
						Contents = s => {
							s.Write(jsonBytes, 0, jsonBytes.Length);
							s.WriteByte((byte)'\n');
							s.Flush();
						},
						StatusCode = HttpStatusCode.BadRequest,
						ContentType = "application/text; charset=utf-8"
					};
					return response;
				}
				#endregion

				// A count of 0 is still answered with 200, for example "UsersModule.DELETE User
				// number of row: 0".
				string result = $"UsersModule.DELETE User number of row: {numRow}";
				jsonBytes = System.Text.Encoding.UTF8.GetBytes(result);
				var response2 = new Response {
					Contents = s => {
						s.Write(jsonBytes, 0, jsonBytes.Length);
						s.WriteByte((byte)'\n');
						s.Flush();
					},
					StatusCode = HttpStatusCode.OK,
					ContentType = "application/text; charset=utf-8"
				};

				if (HostLog.IsInfoEnabled())
					HostLog.Info($"UsersModule.DELETE => {response2.StatusCode}");
				return response2;
			};

			// Deletes by name for segments that the int-constrained delete route cannot take; the
			// response shape matches the id variant.
			Delete["/{name}"] = args => {
				if (HostLog.IsInfoEnabled())
					HostLog.Info($"UsersModule.DELETE User name: {args.name}");
				#region Request
				// Transfer data to Core 
				byte[] jsonBytes;
				int numRow;
				try
				{
					numRow = _auth.DeleteUser(args.name.ToString());
				}
				catch (Exception ex)
				{
					string err3 = $"UsersModule.DELETE error: {ex.HResult} {ex.Message}";
					if (HostLog.IsErrorEnabled())
						HostLog.Error(err3);
					jsonBytes = System.Text.Encoding.UTF8.GetBytes(err3);
					var response = new Response {
						Contents = s => {
							s.Write(jsonBytes, 0, jsonBytes.Length);
							s.WriteByte((byte)'\n');
							s.Flush();
						},
						StatusCode = HttpStatusCode.BadRequest,
						ContentType = "application/text; charset=utf-8"
					};
					return response;
				}
				#endregion

				string result = $"UsersModule.DELETE User number of row: {numRow}";
				jsonBytes = System.Text.Encoding.UTF8.GetBytes(result);
				var response2 = new Response {
					Contents = s => {
						s.Write(jsonBytes, 0, jsonBytes.Length);
						s.WriteByte((byte)'\n');
						s.Flush();
					},
					StatusCode = HttpStatusCode.OK,
					ContentType = "application/text; charset=utf-8"
				};

				if (HostLog.IsInfoEnabled())
					HostLog.Info($"UsersModule.DELETE => {response2.StatusCode}");
				return response2;
			};
		}
	}
}
