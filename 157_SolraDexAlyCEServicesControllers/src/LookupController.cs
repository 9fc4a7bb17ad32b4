/*
 * Serves two GET routes for lookups: a list of the lookups defined in an environment's database,
 * and the execution of one named lookup. The list route reads query names and descriptions over
 * plain ADO.NET, keeps one entry per name and adds a link to each lookup's own route. The
 * single-lookup route checks the name and reads query-string parameters through the List-context
 * override of GetAdditionalParameters. It then resolves an ILookupManager, tried in order as name
 * plus verticale, then the name alone, then a default built from a matching IManager. The
 * manager's LookupResult supplies the body, content type and status code.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Linq;

using Nancy;
using Nancy.ModelBinding;

using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Resolvers;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.AlyCE.Services.Managers;

namespace SolraDex.AlyCE.Services.Controllers
{
    public class LookupController : V1Controller, ILookupManagerResolver
    {
        /// <summary>
        /// Route names are the resource name plus a suffix; a ResourceName of "lookup" would give
        /// "lookup_List" and "lookup_Get".
        /// </summary>
        internal string ListOp { get { return string.Format("{0}_List", ResourceName); } }
        internal string GetOp { get { return string.Format("{0}_Get", ResourceName); } }

        // default BaseController API implementation
        public override RequestContext Capabilities { get { return default(RequestContext); }}

        /// <summary>
        /// Passing true builds the module without registering either route; the public constructor
        /// passes false, so both routes are registered.
        /// </summary>
        internal LookupController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
            if (disableRoutingConfiguration)
                return;

            ConfigureList();
            ConfigureLookup();
        }

        public LookupController()
            : this(false)
        {
        }

        private void ConfigureList()
        {
            // URL: {{API-ROOT}}/{ambiente}/lookup
            base.Get[ListOp, "{ambiente}/lookup"] = _ =>
            {
                // ambiente is mandatory route value
                string ambiente = _.ambiente;
                // An empty environment segment is rejected with a BadRequestException before any
                // connection string is looked up or database opened.
                if (string.IsNullOrEmpty(ambiente))
                    throw new BadRequestException("mandatory parameter 'ambiente' not specified");

                string connectionString = GetConnectionString(ambiente);
                // Debug.Assert runs only in debug builds, so in release an empty connection string
                // reaches the SqlConnectionStringBuilder unchecked.
                Debug.Assert(!string.IsNullOrEmpty(connectionString), "!String.IsNullOrEmpty(connectionString)");

                // use NET SqlConnectionStringBuilder for connection
                var csb = new SqlConnectionStringBuilder(connectionString);
                IDictionary<string, LookupItemDTO> dictionary;
                // The using blocks dispose the reader, command and connection even when the query
                // or a row read throws.
                using (IDbConnection conn = new SqlConnection(csb.ConnectionString))
                {
                    conn.Open();

                    using (IDbCommand cmd = conn.CreateCommand())
                    {
                        // Removed descriptors and names containing WFO are excluded, and rows come
                        // back newest repository Id first, which the duplicate check below relies
                        // on.
                        cmd.CommandText =
@"
SELECT
	qdr.[QueryName] as [queryname]
  , qd.[Description] as [description]
FROM [FW_QUERY_DESCRIPTORS_REPOSITORY] qdr
INNER JOIN [FW_QUERY_DESCRIPTORS] qd
	ON qdr.[QueryId] = qd.[Id]
WHERE [IsRemoved] = 0 AND qdr.[QueryName] NOT LIKE '%WFO%'
ORDER BY qdr.[Id] DESC
";
                        dictionary = new Dictionary<string, LookupItemDTO>();
                        // use IDataReader for FAST read access
                        using (IDataReader dr = cmd.ExecuteReader())
                        {
                            while (dr.Read())
                            {
                                string lookupName = dr.GetString(0);
                                // Since rows arrive by descending Id, the first row seen for a
                                // name is the newest; later rows with the same name are logged and
                                // dropped. The default dictionary comparer is case-sensitive, so
                                // names differing only in case are both kept.
                                if (dictionary.ContainsKey(lookupName))
                                {
                                    // ignore lookupName
                                    if (Logger.IsWarnEnabled())
                                        Logger.Warn("Ignored lookupName '{0}': newer version already defined", lookupName);
                                }
                                else
                                {
                                    // add to dictionary
                                    string description = dr.GetString(1);
                                    // With a ModulePath of "/api", environment "dev" and name
                                    // "Cities", Href becomes "/api/dev/lookup/Cities", which
                                    // matches the single-lookup route with no verticale segment.
                                    var item = new LookupItemDTO
                                    {
                                        LookupName = lookupName,
                                        Description = description,
                                        Href = string.Format("{0}/{1}/lookup/{2}", ModulePath, ambiente, lookupName)
                                    };
                                    dictionary.Add(lookupName, item);
                                }
                            }
                        }
                    }
                }

                // to List
                List<LookupItemDTO> result = dictionary.Select(pair => pair.Value).ToList();

                // AUTO CONNECTION response (XML, JSON) OR HTML (client HTML, XML or JSON)
                return ResponseUtils.Serialize(this, result);
            };
        }

        private void ConfigureLookup()
        {
            // URL: {{API-ROOT}}/{ambiente}/{verticale?}/lookup/{lookupName}
            base.Get[GetOp, "{ambiente}/{verticale?}/lookup/{lookupName}"] = _ => Handle(() =>
            {
                // A missing route value casts to null and becomes empty, so both absent and empty
                // names end in the same 400 response.
                string lookupName = ((string)_.lookupName) ?? string.Empty;
                if (string.IsNullOrEmpty(lookupName))
                {
                    if (Logger.IsErrorEnabled())
                        Logger.Error("lookupName EMPTY");

                    throw new BadRequestException("lookupName EMPTY"); // Bad Request
                }

                // query string parameters...
                IDictionary<string, string> additionalParameters = GetAdditionalParameters(RequestContext.List);

                if (Logger.IsDebugEnabled())
                {
                    // Parameters pageSize=10 and sort=name are logged as "pageSize-10|sort-name";
                    // the join runs only when debug logging is on.
                    string message = string.Join("|", additionalParameters.Select(p => string.Format("{0}-{1}", p.Key, p.Value)));
                    Logger.Debug("Lookup: {0} => params='{1}'", lookupName, message);
                }

                // try resolve
                ILookupManagerResolver @this = this;
                // TryResolveLookupManager is an explicit interface implementation, so it can only
                // be called through the interface-typed reference above.
                ILookupManager manager = @this.TryResolveLookupManager(lookupName);
                Debug.Assert(manager != null, "manager != null");

                var parameters = new LookupParams(additionalParameters);
                LookupResult result = manager.Lookup(parameters); // CONVENTION: NO transaction
                Debug.Assert(result != null, "result != null");

                IDTO dto = result.DTO;
                Response response;
                // A null DTO does not force a 404: the body is a plain message converted from a
                // string, with the result's content type and, below, the result's own status code.
                if (dto == null)
                {
                    response = string.Format("resource '{0}' not found", lookupName);
                    response.ContentType = result.ContentType;
                }
                else
                {
                    response = ResponseUtils.Serialize(this, dto);
                    Debug.Assert(!string.Equals("text/html", response.ContentType, StringComparison.OrdinalIgnoreCase), "!String.Equals('text/html', response.ContentType, Keys.StrComp)");
                }

                // The manager's integer status is cast directly to Nancy's HttpStatusCode and
                // applied to both branches.
                response.StatusCode = (HttpStatusCode)result.StatusCode;
                return response;
            });
        }

        /// <summary>
        /// Never returns null: it falls back to a default manager when no registered lookup matches
        /// either name form.
        /// </summary>
        ILookupManager ILookupManagerResolver.TryResolveLookupManager(string lookupName)
        {
            // Empty names raise ArgumentNullException too, not only null ones.
            if (string.IsNullOrEmpty(lookupName))
                throw new ArgumentNullException("lookupName"); // You should not be here!

            var container = IoCContainer.Instance;
            // The registrations are materialised once so the verticale search and the plain-name
            // search enumerate the same list.
            IEnumerable<ILookupManager> registeredLookups = container.ResolveAll<ILookupManager>().ToList();

            string localVerticaleName = VerticaleName;
            if (!string.IsNullOrEmpty(localVerticaleName))
            {
                // try lookup <lookupName><verticaleName>
                string verticaleLookupName = string.Format("{0}{1}", lookupName, localVerticaleName);
                if (Logger.IsDebugEnabled())
                    Logger.Debug("Added VerticaleName to lookupName: '{0}'=>'{1}'", lookupName, verticaleLookupName);

                // Matching ignores case; SingleOrDefault throws InvalidOperationException if two
                // registered managers match, instead of picking one.
                ILookupManager manager0 = registeredLookups.SingleOrDefault(m => string.Equals(verticaleLookupName, m.LookupName, StringComparison.OrdinalIgnoreCase));
                if (manager0 != null)
                {
                    if (Logger.IsDebugEnabled())
                        Logger.Debug("Registered 'ILookupManager' found for lookupName='{0}'", verticaleLookupName);
                    return manager0;
                }
                
                // A miss on the verticale-specific name is logged as an error but the search still
                // continues with the plain name.
                if (Logger.IsErrorEnabled())
                    Logger.Error("No registered 'ILookupManager' found for lookupName '{0}'", verticaleLookupName);
            }

            // try lookup <lookupName>
            ILookupManager manager = registeredLookups.SingleOrDefault(m => string.Equals(lookupName, m.LookupName, StringComparison.OrdinalIgnoreCase));
            if (manager != null)
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("Registered 'ILookupManager' found for lookupName='{0}'", lookupName);
                return manager;
            }

            // DEFAULT ILookupManager with Underlying ILogic Manager (if any)

            if (Logger.IsDebugEnabled())
                Logger.Debug("No registered 'ILookupManager' found for lookupName '{0}'", lookupName);

            // With resourceName for manager...
            IEnumerable<IManager> managers = container.ResolveAll<IManager>();
            // A registered IManager whose ResourceName equals the lookup name, ignoring case,
            // supplies the root entity name for the default manager; two such managers make
            // SingleOrDefault throw.
            IManager manager2 = managers.SingleOrDefault(m => string.Equals(lookupName, m.ResourceName, StringComparison.OrdinalIgnoreCase));
            string entityName;
            if (manager2 != null)
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("Registered 'IManager' found for resourceName '{0}'", lookupName);
                entityName = manager2.RootEntityName;
            }
            else
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("No Registered 'IManager' found for resourceName '{0}'", lookupName);
                // With no matching IManager the default manager is built with an empty entity
                // name.
                entityName = string.Empty;
            }

            ILookupManager l_manager = LookupManager.Default(lookupName, entityName);
            if (Logger.IsDebugEnabled())
                Logger.Debug("Default 'ILookupManager': lookupName='{0}',entityName='{1}'", lookupName, entityName);

            Debug.Assert(l_manager != null, "manager != null");
            return l_manager;
        }

        /// <summary>
        /// Only the List context gets the fixed parameter set and validation below; any other
        /// context is delegated unchanged to the base class.
        /// </summary>
        protected override IDictionary<string, string> GetAdditionalParameters(RequestContext context)
        {
            if (context != RequestContext.List)
                return base.GetAdditionalParameters(context);

            // The dictionary is built by CreateWith from these six names; only the first three are
            // type-checked here, while filter, sort and search pass through as given.
            IDictionary<string, string> dictionary = CreateWith(new[]
            {
                "metadata",
                "pageNumber",
                "pageSize",
                "filter",
                "sort",
                "search"
            });

            // VALIDATION
            string value;
            bool flag;
            // A metadata value that bool.TryParse rejects, such as "yes" or "1", raises a 400;
            // "true" and "false" in any letter case pass.
            if (dictionary.ContainsKey("metadata") && dictionary.TryGetValue("metadata", out value) && !bool.TryParse(value, out flag))
            {
                throw new BadRequestException(string.Format("The query string parameter {0} is not a boolean, its value is '{1}'", "metadata", value));
            }

            string value2;
            int num;
            // A non-integer pageNumber such as "abc", an empty value or one beyond the Int32 range
            // raises a 400 naming the parameter and its value.
            if (dictionary.ContainsKey("pageNumber") && dictionary.TryGetValue("pageNumber", out value2) && !int.TryParse(value2, out num))
            {
                throw new BadRequestException(string.Format("The query string parameter {0} is not a integer, its value is '{1}'", "pageNumber", value2));
            }

            string value3;
            int num2;
            // pageSize is validated the same way; parsed numbers are discarded and the dictionary
            // keeps the original strings.
            if (dictionary.ContainsKey("pageSize") && dictionary.TryGetValue("pageSize", out value3) && !int.TryParse(value3, out num2))
            {
                throw new BadRequestException(string.Format("The query string parameter {0} is not a integer, its value is '{1}'", "pageSize", value3));
            }

            return dictionary;
        }
    }
}
