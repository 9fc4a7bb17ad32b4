/*
 * Serves as the shared base for Nancy modules that expose one resource as REST routes and pass
 * each call to an IManager resolved by name from the IoC container. The constructor registers the
 * GetById, Search, Validate, ValidateProperties, Create, Update and Delete routes, or the nested
 * internal variants, according to Capabilities, and subclasses can add more routes through
 * AddToPost and its siblings. Every route registered here goes through Handle, which resolves the
 * manager, moves the work onto a shared STA scheduler when the manager asks for COM support, opens
 * a per-request session built from the caller's claims, runs the handler and destroys the session
 * in a finally block. Wrap turns thrown exceptions into plain-text responses with an HTTP status,
 * so handlers report errors by throwing. The static constructor runs the IoC and AutoMapper setup
 * once, and the STA scheduler is static state shared by all controllers and guarded by a single
 * lock.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;
using System.Threading.Tasks.Schedulers;
using Nancy;
using Nancy.Conventions;
using Nancy.Extensions;
using Nancy.Security;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Interop.Configurations;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Helpers;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Params.Internals;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Shared.IoC;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using WebApi.Shared;
using WebApiNancyExtensions;
using HttpStatusCode = Nancy.HttpStatusCode;

#endregion

namespace SolraDex.AlyCE.Services.Controllers
{
    public abstract class BaseController : NancyModule
    {
        #region Constants

        /// <summary>
        /// File filter used together with IncludePredicate for both IoCHelper.RegisterIoC and
        /// AutoMapperHelper.Configure. Both calls receive the same pair, so one change here affects
        /// manager registration and mapping setup together. In this wildcard the underscore is a
        /// literal character that must appear after the prefix.
        /// </summary>
        private const string SearchPattern = "SolraDex.FenriVia.*_*.dll";
        /// <summary>
        /// Second filter applied after SearchPattern. It rejects any file whose name contains "dto"
        /// or "test" in any letter case, so a name ending in "_Dto.dll" or "_Tests.dll" is skipped
        /// even though it matches the pattern. IndexOf returns -1 when the text is absent, and a
        /// file is kept only when both words are absent.
        /// </summary>
        private static readonly Predicate<FileInfo> IncludePredicate =
            file =>
            {
                // NB: ignora assemblies che verrebbero caricati nel default AppDomain
                const StringComparison comparison = StringComparison.OrdinalIgnoreCase;
                var name = file.Name;
                return name.IndexOf("dto", comparison) == -1 && name.IndexOf("test", comparison) == -1;
            };

        /// <summary>
        /// Formato di testo utile in presenza di errore <see cref="HttpStatusCode.NotFound"/>.
        /// E.g.: "resource '{0}' not found".
        /// </summary>
        protected const string ResourceNotFoundErrorTemplate = "resource '{0}' not found";

        /// <summary>
        /// Reserved keys that GetRequestParams adds first, holding the HTTP method and the path. A
        /// query or form parameter with the same name is dropped in their favour and a warning is
        /// logged.
        /// </summary>
        private const string MethodKey = "_method";
        private const string PathKey = "_path";

        /// <summary>
        /// Thread count of the shared STA scheduler, read both by the static constructor and by
        /// ResetStaScheduler. It bounds how many COM-bound requests run concurrently on that
        /// scheduler.
        /// </summary>
        private const int StaNumThreads = 5;
        /// <summary>
        /// Guards each replacement of _scheduler and each queuing of work on it. ResetStaScheduler
        /// disposes and recreates the scheduler under this lock, and Handle takes the same lock
        /// while starting a task. A task therefore cannot be queued on a scheduler while it is
        /// being swapped.
        /// </summary>
        private static readonly object StaSyncLock = new object();
        /// <summary>
        /// Static, so a single scheduler and its threads serve every controller instance and
        /// subclass in the AppDomain. After the static constructor, only ResetStaScheduler replaces
        /// it.
        /// </summary>
        private static StaTaskScheduler _scheduler;

        /// <summary>
        /// Shared logger for all controllers. Most calls below check the level first, so values
        /// such as joined parameter lists are built only when that level is enabled.
        /// </summary>
        protected static readonly ILogManager Logger = FrameworkServices.FwLogger;

        #endregion

        #region Static Constructor

        /// <summary>
        /// Runs once, before the first BaseController-derived module is created. As a result the
        /// scheduler exists, and IoC and AutoMapper are configured, before any route handler can
        /// call ResolveManager. An exception thrown here becomes a TypeInitializationException, and
        /// the type stays unusable for the rest of the AppDomain.
        /// </summary>
        static BaseController()
        {
            _scheduler = new StaTaskScheduler(StaNumThreads);            

            // ResolveManager later resolves IManager by name from IoCContainer.Instance. A manager
            // that does not end up registered through this step surfaces per request as a
            // NotFoundException, not here.
            IoCHelper.RegisterIoC(SearchPattern, IncludePredicate);
            AutoMapperHelper.Configure(SearchPattern, IncludePredicate);
        }

        /// <summary>
        /// Replaces the shared STA scheduler with a new one that has the same thread count. The
        /// whole swap runs under StaSyncLock, so any Handle call that needs the STA path waits
        /// until the new scheduler is in place.
        /// </summary>
        internal static void ResetStaScheduler()
        {
            lock (StaSyncLock)
            {
                // _scheduler can be null only if an earlier reset disposed it and the creation
                // that followed threw; in that case there is nothing to dispose and a fresh
                // scheduler is simply created.
                if ( _scheduler != null )
                {
                    if ( Logger.IsWarnEnabled() ) Logger.Warn( "BEFORE StaTaskScheduler dispose" );
                    // Dispose runs while the lock is held, so the lock stays taken for as long as
                    // the old scheduler needs to shut down.
                    _scheduler.Dispose();
                    _scheduler = null;
                    if ( Logger.IsWarnEnabled() ) Logger.Warn( "AFTER  StaTaskScheduler dispose" );
                }

                _scheduler = new StaTaskScheduler( StaNumThreads );
                if ( Logger.IsDebugEnabled() ) Logger.Debug( "StaTaskScheduler with '{0}' threads created", StaNumThreads );
            }
        }

        #endregion

        #region OperationId Properties

        /// <summary>
        /// Ritorna <see cref="String.Format()"><c>{<see cref="ResourceName"/>}_GetById</c></see>
        /// </summary>
        /// <remarks>
        /// Usato da <see cref="ConfigureGetById"/>.
        /// </remarks>
        public string GetByIdOpId
        {
            // Each operation id joins ResourceName with a fixed suffix, for example ResourceName
            // "Servizi" gives "Servizi_GetById". The string is rebuilt on every read, and the
            // Configure methods pass it as the route name when registering.
            get { return String.Format("{0}_GetById", ResourceName); }
        }

        /// <summary>
        /// Ritorna <see cref="String.Format()"><c>{<see cref="ResourceName"/>}_Search</c></see>
        /// </summary>
        /// <remarks>
        /// Usato da <see cref="ConfigureSearch"/>.
        /// </remarks>
        public string SearchOpId
        {
            get { return String.Format("{0}_Search", ResourceName); }
        }

        /// <summary>
        /// Ritorna <see cref="String.Format()"><c>{<see cref="ResourceName"/>}_Validate</c></see>
        /// </summary>
        /// <remarks>
        /// Usato da <see cref="ConfigureValidate"/>.
        /// </remarks>
        public string ValidateOpId
        {
            get { return String.Format("{0}_Validate", ResourceName); }
        }

        /// <summary>
        /// Ritorna <see cref="String.Format()"><c>{<see cref="ResourceName"/>}_ValidateProperties</c></see>
        /// </summary>
        /// <remarks>
        /// Usato da <see cref="ConfigureValidateProperties"/>.
        /// </remarks>
        public string ValidatePropertiesOpId
        {
            get { return String.Format("{0}_ValidateProperties", ResourceName); }
        }

        /// <summary>
        /// Ritorna <see cref="String.Format()"><c>{<see cref="ResourceName"/>}_Create</c></see>
        /// </summary>
        /// <remarks>
        /// Usato da <see cref="ConfigureCreate"/>.
        /// </remarks>
        public string CreateOpId
        {
            get { return String.Format("{0}_Create", ResourceName); }
        }

        /// <summary>
        /// Ritorna <see cref="String.Format()"><c>{<see cref="ResourceName"/>}_Update</c></see>
        /// </summary>
        /// <remarks>
        /// Usato da <see cref="ConfigureUpdate"/>.
        /// </remarks>
        public string UpdateOpId
        {
            get { return String.Format("{0}_Update", ResourceName); }
        }

        /// <summary>
        /// Ritorna <see cref="String.Format()"><c>{<see cref="ResourceName"/>}_Delete</c></see>
        /// </summary>
        /// <remarks>
        /// Usato da <see cref="ConfigureDelete"/>.
        /// </remarks>
        public string DeleteOpId
        {
            get { return String.Format("{0}_Delete", ResourceName); }
        }

        /// <summary>
        /// Ritorna <see cref="String.Format()"><c>{<see cref="ResourceName"/>}_InternalGetById</c></see>
        /// </summary>
        /// <remarks>
        /// Usato da <see cref="ConfigureInternalGetById"/>.
        /// </remarks>
        public string InternalGetByIdOpId
        {
            get { return String.Format("{0}_InternalGetById", ResourceName); }
        }

        /// <summary>
        /// Ritorna <see cref="String.Format()"><c>{<see cref="ResourceName"/>}_InternalValidate</c></see>
        /// </summary>
        /// <remarks>
        /// Usato da <see cref="ConfigureInternalValidate"/>.
        /// </remarks>
        public string InternalValidateOpId
        {
            get { return String.Format("{0}_InternalValidate", ResourceName); }
        }

        /// <summary>
        /// Ritorna <see cref="String.Format()"><c>{<see cref="ResourceName"/>}_InternalValidateProperties</c></see>
        /// </summary>
        /// <remarks>
        /// Usato da <see cref="ConfigureInternalValidateProperties"/>.
        /// </remarks>
        public string InternalValidatePropertiesOpId
        {
            get { return String.Format("{0}_InternalValidateProperties", ResourceName); }
        }

        #endregion

        #region Common Properties

        /// <summary>
        /// Base of every route pattern, operation id and manager lookup. The default reads the
        /// runtime type, so each subclass gets its own name, and it removes every occurrence of
        /// "Controller": "ServiziController" gives "Servizi". A type named just "Controller" gives
        /// an empty string, which makes the constructor skip routing and ResolveManager return a
        /// NullManager.
        /// </summary>
        public virtual string ResourceName
        {
            get
            {
                var typeName = GetType().Name;
                return typeName.Replace("Controller", String.Empty);
            }
        }

        /// <summary>
        /// Indica il nome della verticale da utilizzare quando si tenta l'istanziazione
        /// del <i>Manager</i> associato alla risorsa corrente.
        /// </summary>
        /// <value>
        /// Viene estratto il valore del parametro di route "verticale" e lo stesso viene
        /// <see cref="System.Globalization.TextInfo.ToTitleCase()">title cased</see>; 
        /// se il valore non è presente viene ritornata <see langword="null"/>, che indica l'utilizzo della
        /// verticale di default Alyante.
        /// </value>
        protected string VerticaleName
        {
            get
            {
                // Throws rather than returning null when Context is missing. A null result
                // therefore always means the "verticale" route parameter was absent or empty.
                if ( Context == null ) throw new InvalidOperationException( "Context null" );

                // Falls back to an empty dictionary, so a missing parameter set yields a null name
                // rather than an exception.
                DynamicDictionary @params = Context.Parameters ?? new DynamicDictionary();

                var name = @params.TryGetDynamicValue<string>( "verticale" );
                if ( !String.IsNullOrEmpty( name ) )
                {
                    // ToTitleCase with the invariant culture turns "hotel" into "Hotel", but it
                    // leaves a word already in all capitals unchanged, so "HOTEL" stays "HOTEL".
                    // ResolveManager appends this value to the manager name, so this casing
                    // decides which manager is looked up.
                    var culture = System.Globalization.CultureInfo.InvariantCulture;
                    name = culture.TextInfo.ToTitleCase( name );
                }

                return name;
            }
        }

        /// <summary>
        /// Indica le funzionalità implementate dal <i>Manager</i>.
        /// </summary>
        /// <value>
        /// La default implementation resistituisce <see cref="RequestContext.All"/>,
        /// che indica la presenza di tutte le funzionalità (GetById, Search, ...).
        /// </value>
        public virtual RequestContext Capabilities
        {
            // Treated as a set of flags: the constructor tests each one with HasFlag. A subclass
            // that returns GetById | Search gets only those two routes.
            get { return RequestContext.All; }
        }

        /// <summary>
        /// When a subclass returns true, the constructor registers only the nested routes built by
        /// InternalPath (GetById, Validate and ValidateProperties) in place of the top-level ones.
        /// Search, Create, Update and Delete are then not registered even if Capabilities includes
        /// them.
        /// </summary>
        protected internal virtual Boolean HandleInternalResources
        {
            get { return false; }
        }

        /// <summary>
        /// Stored before any early return so subclasses can always read it. When true, the
        /// constructor registers none of the standard routes, and the subclass is left to add its
        /// own through AddToPost and the related methods.
        /// </summary>
        private readonly Boolean _disableRoutingConfiguration;
        protected Boolean DisableRoutingConfiguration
        {
            get { return _disableRoutingConfiguration; }
        }
        #endregion

        #region Constructor

        /// <summary>
        /// Costruttore del Controller.
        /// </summary>
        /// <param name="modulePath">
        /// Route della risorsa.
        /// E.g.: "{ambiente}/{verticale?}/servizi".
        /// </param>
        protected BaseController(String modulePath, Boolean disableRoutingConfiguration)
            : base(modulePath)
        {
            _disableRoutingConfiguration = disableRoutingConfiguration;
            // Called before either early return below, so the "admin" and "user" role requirement
            // is set up for every instance, including those whose routing is skipped.
            this.RequiresSecurityInfrastructureRolesAsync( "admin", "user" );

            // ResourceName, Capabilities and HandleInternalResources are virtual and are read here
            // inside the base constructor. Overrides therefore run before the subclass constructor
            // body, and they must return values that do not depend on fields the subclass sets
            // there.
            if ( String.IsNullOrEmpty( ResourceName ) )
            {
                // NB: può capitare in fasi di test
                if ( Logger.IsDebugEnabled() ) Logger.Debug( "ResourceName null: routing ignored" );
                return;
            }

            if (disableRoutingConfiguration) return;

            // The two branches are mutually exclusive: a controller serves either top-level routes
            // on its resource or nested routes under a parent resource, never both.
            if ( !HandleInternalResources )
            {
                // GetById and Create register conditions that require no _op in the query, while
                // Search, Validate and ValidateProperties each require a specific _op value.
                // Because of this, POST .../Servizi?_op=search can only reach the Search route,
                // even though Create uses the same path and verb.
                if ( Capabilities.HasFlag( RequestContext.GetById ) ) ConfigureGetById();
                if ( Capabilities.HasFlag( RequestContext.Search ) ) ConfigureSearch();
                if ( Capabilities.HasFlag( RequestContext.Validate ) ) ConfigureValidate();
                if ( Capabilities.HasFlag( RequestContext.ValidateProperties ) ) ConfigureValidateProperties();
                if ( Capabilities.HasFlag( RequestContext.Create ) ) ConfigureCreate();
                if ( Capabilities.HasFlag( RequestContext.Update ) ) ConfigureUpdate();
                if ( Capabilities.HasFlag( RequestContext.Delete ) ) ConfigureDelete();
            }
            else
            {
                if ( Capabilities.HasFlag( RequestContext.GetById ) ) ConfigureInternalGetById();
                if ( Capabilities.HasFlag( RequestContext.Validate ) ) ConfigureInternalValidate();
                if ( Capabilities.HasFlag( RequestContext.ValidateProperties ) ) ConfigureInternalValidateProperties();
            }
        }

        #endregion

        #region Utils

        /// <summary>
        /// Ritorna i parametri aggiuntivi, non relativi alla route di <see cref="NancyContext"/>.
        /// </summary>
        /// <remarks>
        /// E.g.:
        /// <code>
        /// !DELETE/{id}?<c>force=true</c>.
        /// </code>
        /// </remarks>
        /// <param name="context">Contesto della richiesta.</param>
        /// <returns>Ritorna i parametri aggiuntivi.</returns>
        protected virtual IDictionary<String, String> GetAdditionalParameters(RequestContext context)
        {
            // Only Update and Delete read anything from the query: they pick up the "force"
            // parameter and require it to parse as a long. With force=1 the value is passed on;
            // with force=yes a BadRequestException is thrown, which Wrap turns into an error
            // response. Every other context, including GetById and Additional, gets a fresh empty
            // dictionary, and None is rejected outright. Subclasses can override this to supply
            // more parameters.
            switch ( context )
            {
                case RequestContext.None:
                    throw new ArgumentOutOfRangeException("context");
                case RequestContext.Update:
                case RequestContext.Delete:
                    const String key = "force";
                    var parameters = CreateWith(key);
                    String value;
                    long number;
                    // A missing "force" leaves the dictionary empty and passes; only a present
                    // value that is not a whole number is rejected.
                    if ( parameters.ContainsKey( key ) && parameters.TryGetValue( key, out value ) && !Int64.TryParse( value, out number ) )
                    {
                        throw new BadRequestException( String.Format( "The query string parameter {0} is not a long, its value is '{1}'", key, value ) );
                    }
                    return parameters;
            }

            // A new instance on each call, so a caller that modifies the returned dictionary does
            // not affect other requests.
            return new Dictionary<String, String>( 0 );
        }

        /// <summary>
        /// Ricava i parametri indicati.
        /// </summary>
        /// <param name="keys">Nomi dei parametri da ricavare.</param>
        /// <returns>I parametri ricavati.</returns>
        protected IDictionary<String, String> CreateWith(params String[] keys)
        {
            // Builds a dictionary holding only the requested keys that Keys.TryPair finds in the
            // query; a pair with an empty key counts as not found and is skipped. The stored key
            // is the requested name, not pair.Key, so callers read values back by the exact name
            // they asked for. Convert.ToString turns a null value into an empty string.
            var parameters = new Dictionary<String, String>();
            var query = Request.Query as IDictionary<string, Object>;
            foreach ( var key in keys )
            {
                var query1 = query;
                var pair = Keys.TryPair( query1, key );
                if ( String.IsNullOrEmpty( pair.Key ) ) continue;
                var value = Convert.ToString( pair.Value );
                // Dictionary.Add throws on a duplicate key, so passing the same name twice in keys
                // raises an ArgumentException.
                parameters.Add( key, value );
            }

            return parameters;
        }

        /// <summary>
        /// Lets a handler check extra roles itself. On success, response is null and the method
        /// returns true. Otherwise response is a plain-text "Unauthorized" body with status 401,
        /// which the caller is expected to return as it is.
        /// </summary>
        protected Boolean TryCheckAuth( String[] roles, out Response response )
        {
            if ( this.VerifySecurityInfrastructureRoles( roles ) )
            {
                response = null;
                return true;
            }

            response = "Unauthorized";
            response.StatusCode = HttpStatusCode.Unauthorized;
            return false;
        }

        /// <summary>
        /// Checks that the request path names this resource somewhere after the first two segments.
        /// For "/prod/hotel/Servizi/12" the tokens are prod, hotel, Servizi and 12; skipping two
        /// leaves Servizi and 12, and "Servizi" matches ResourceName ignoring case, so the result
        /// is true.
        /// </summary>
        private Boolean IsValidResourceName(NancyContext ctx)
        {
            if ( ctx == null ) throw new ArgumentNullException( "ctx" );

            var request = ctx.Request;
            // A null path is treated as empty, which yields no tokens and therefore false.
            var path = request.Path ?? String.Empty;

            // NB: path allineata a ApiRoutes.Routes
            var tokens = path.Split( new[] { '/' }, StringSplitOptions.RemoveEmptyEntries );

            // E.g.: {ambiente}/{verticale?}/login
            return tokens.Skip( 2 ).Any( s => String.Equals( s, ResourceName, StringComparison.OrdinalIgnoreCase ) );
        }

        #endregion

        #region Configure Routes

        /// <summary>
        /// Registers GET {ambiente}/{verticale?}/{ResourceName}/{id} for requests without _op. The
        /// handler rejects an empty id, builds GetByIdParams with the extra parameters and calls
        /// manager.GetById. A null DTO becomes a not-found text body, and any other DTO is
        /// serialised. In both cases the HTTP status is taken from the manager's result.
        /// </summary>
        private void ConfigureGetById()
        {
            // E.g.: {ambiente}/{verticale?}/servizi/12345?force=true
            var pattern = String.Format( "{{ambiente}}/{{verticale?}}/{0}/{{id}}", ResourceName );
            // E.g.: false se la route è servizi?_op=validate
            Func<NancyContext, Boolean> condition = ctx =>
            {
                if ( !IsValidResourceName( ctx ) ) return false;

                var request = ctx.Request;
                DynamicDictionary @params = request.Query;
                var op = @params.TryGetDynamicValue<String>( "_op" );
                // Any non-empty _op rejects the request here, so GET .../Servizi/12?_op=x finds no
                // match on this route.
                return String.IsNullOrEmpty( op );
            };

            // ReSharper disable once PossibleNullReferenceException
            Get[GetByIdOpId, pattern, condition] = _ => Handle( RequestContext.GetById, manager =>
            {
                // The ?? maps a missing id capture to an empty string, so the check below reports
                // it as a bad request instead of passing null to the manager.
                var id = (String)_.id ?? String.Empty;
                if ( String.IsNullOrEmpty( id ) ) throw new BadRequestException( "mandatory parameter 'id' not specified" );

                // The default GetAdditionalParameters returns an empty dictionary for GetById, so
                // params is empty unless a subclass overrides it.
                var param = GetAdditionalParameters( RequestContext.GetById );
                if ( Logger.IsDebugEnabled() )
                {
                    var p = String.Join( "|", param.Select( p1 => String.Format( "{0}-{1}", p1.Key, p1.Value ) ) );
                    Logger.Debug( "GetById: {0} => id='{1}', params='{2}'", ResourceName, id, p );
                }

                var request = new GetByIdParams( id, param );
                var result = manager.GetById( request );
                System.Diagnostics.Debug.Assert( result != null, "result != null" );

                Response response;
                var dto = result.DTO;
                if ( dto == null )
                {
                    // With id "12345" the body is "resource '12345' not found", and the content
                    // type is copied from the manager's result.
                    response = String.Format( ResourceNotFoundErrorTemplate, id );
                    response.ContentType = result.ContentType;
                }
                else
                {
                    response = ResponseUtils.Serialize( this, dto );
                    System.Diagnostics.Debug.Assert( !String.Equals( "text/html", response.ContentType, StringComparison.OrdinalIgnoreCase ), "!String.Equals('text/html', response.ContentType, Keys.StrComp)" );
                }

                // The status code comes from the manager's result in both branches; this method
                // never picks one itself.
                response.StatusCode = (HttpStatusCode)result.StatusCode;
                return response;
            } );
        }

        /// <summary>
        /// Registers POST on the collection path, matched only when _op equals "search". The
        /// request body is handled by Search.
        /// </summary>
        private void ConfigureSearch()
        {
            // E.g.: {ambiente}/{verticale?}/servizi{._op=search?}
            var pattern = String.Format( "{{ambiente}}/{{verticale?}}/{0}{{.{1}={2}?}}", ResourceName, "_op", "search" );
            // E.g.: true   se la query contiene "_op=search"
            Func<NancyContext, Boolean> condition = ctx =>
            {
                if ( !IsValidResourceName( ctx ) ) return false;

                var request = ctx.Request;
                DynamicDictionary @params = request.Query;
                var op = @params.TryGetDynamicValue<String>( "_op" );
                // The comparison ignores case, so _op=SEARCH also matches. The _op value is the
                // only thing that separates this route from Create and Validate, which share the
                // same path and verb.
                return String.Equals( "search", op, StringComparison.OrdinalIgnoreCase );
            };
            Post[SearchOpId, pattern, condition] = _ => Handle( RequestContext.Search, Search );
        }

        /// <summary>
        /// Registers POST on the collection path for _op=validate. The body is mapped to a DTO by
        /// the manager and validated by Validate.
        /// </summary>
        private void ConfigureValidate()
        {
            // E.g.: {ambiente}/{verticale?}/servizi{._op=validate?}
            var pattern = String.Format( "{{ambiente}}/{{verticale?}}/{0}{{.{1}={2}?}}", ResourceName, "_op", "validate" );
            // E.g.: true   se la query contiene "_op=validate"
            Func<NancyContext, Boolean> condition = ctx =>
            {
                if ( !IsValidResourceName( ctx ) ) return false;

                var request = ctx.Request;
                DynamicDictionary @params = request.Query;
                var op = @params.TryGetDynamicValue<String>( "_op" );
                // Case-insensitive comparison, as for Search.
                return String.Equals( "validate", op, StringComparison.OrdinalIgnoreCase );
            };
            Post[ValidateOpId, pattern, condition] = _ => Handle( RequestContext.Validate, Validate );
        }

        /// <summary>
        /// Registers POST on the collection path for _op=validateproperties. Unlike Validate, the
        /// data is read from the form, not from a raw body.
        /// </summary>
        private void ConfigureValidateProperties()
        {
            // E.g.: {ambiente}/{verticale?}/servizi{._op=validateproperties?}
            var pattern = String.Format( "{{ambiente}}/{{verticale?}}/{0}{{.{1}={2}?}}", ResourceName, "_op", "validateproperties" );
            // E.g.: true   se la query contiene "_op=validateproperties"
            Func<NancyContext, Boolean> condition = ctx =>
            {
                if ( !IsValidResourceName( ctx ) ) return false;

                var request = ctx.Request;
                DynamicDictionary @params = request.Query;
                var op = @params.TryGetDynamicValue<String>( "_op" );
                return String.Equals( "validateproperties", op, StringComparison.OrdinalIgnoreCase );
            };
            // ReSharper disable once PossibleNullReferenceException
            Post[ValidatePropertiesOpId, pattern, condition] = _ => Handle( RequestContext.ValidateProperties, ValidateProperties );
        }

        /// <summary>
        /// Registers POST on the collection path for requests without _op. Any _op value sends the
        /// request to one of the routes above instead of Create.
        /// </summary>
        private void ConfigureCreate()
        {
            // E.g.: {ambiente}/{verticale?}/servizi
            var pattern = String.Format( "{{ambiente}}/{{verticale?}}/{0}", ResourceName );
            // E.g.: false se la route è servizi?_op=validate
            Func<NancyContext, Boolean> condition = ctx =>
            {
                if ( !IsValidResourceName( ctx ) ) return false;

                var request = ctx.Request;
                DynamicDictionary @params = request.Query;
                var op = @params.TryGetDynamicValue<String>( "_op" );
                return String.IsNullOrEmpty( op );
            };
            Post[CreateOpId, pattern, condition] = _ => Handle( RequestContext.Create, Create );
        }

        /// <summary>
        /// Registers PUT .../{ResourceName}/{id}. Its condition checks only the resource name, not
        /// _op. The handler confirms that the resource exists before mapping the body and calling
        /// manager.Update.
        /// </summary>
        private void ConfigureUpdate()
        {
            // E.g.: {ambiente}/{verticale?}/servizi/12345
            var pattern = String.Format( "{{ambiente}}/{{verticale?}}/{0}/{{id}}", ResourceName );
            Func<NancyContext, Boolean> condition = ctx =>
            {
                return IsValidResourceName( ctx );
            };
            // ReSharper disable once PossibleNullReferenceException
            Put[UpdateOpId, pattern, condition] = _ => Handle( RequestContext.Update, manager =>
            {
                var id = (String)_.id ?? String.Empty;
                if ( String.IsNullOrEmpty( id ) )
                {
                    throw new BadRequestException( "mandatory parameter 'id' not specified" );
                }

                var body = Request.Body.AsString();
                var param = GetAdditionalParameters( RequestContext.Update );
                if ( Logger.IsDebugEnabled() )
                {
                    var p = String.Join( "|", param.Select( p1 => String.Format( "{0}-{1}", p1.Key, p1.Value ) ) );
                    Logger.Debug( "Update: {0} =>  id='{1}', params='{2}', body='{3}'", ResourceName, id, p, body );
                }

                // NB: se non esiste la risorsa c'è Errore di HTTP
                var idRequest = new GetByIdParams( id, param );
                // The existence check uses the same id and extra parameters as the update. An
                // unknown id throws NotFoundException, which Wrap turns into a response, so
                // manager.Update never runs for it.
                var idResult = manager.GetById( idRequest );
                System.Diagnostics.Debug.Assert( idResult != null, "idResult != null" );
                if ( idResult.DTO == null )
                {
                    // NB: HTTP Status Code 404
                    var message = String.Format( ResourceNotFoundErrorTemplate, id );
                    throw new NotFoundException( message );
                }

                // The flag tells MapDTO how to read the body; Search shows the same flag choosing
                // between XML and JSON parsing.
                var isRequestInXml = this.IsXmlRequest();
                var dto = manager.MapDTO( body, isRequestInXml );
                var request = new UpdateParams( dto, param );
                var result = manager.Update( request );
                System.Diagnostics.Debug.Assert( result != null, "result != null" );

                // Body, status and content type all come from the manager's result; no DTO is
                // serialised on this route.
                var response = (Response)result.Content;
                response.StatusCode = (HttpStatusCode)result.StatusCode;
                response.ContentType = result.ContentType;
                return response;
            } );
        }

        /// <summary>
        /// Registers DELETE .../{ResourceName}/{id}. The "force" parameter is validated through
        /// GetAdditionalParameters(Delete). Unlike Update, there is no existence check here; the
        /// manager's result alone sets the response.
        /// </summary>
        private void ConfigureDelete()
        {
            // E.g.: {ambiente}/{verticale?}/servizi/12345
            var pattern = String.Format( "{{ambiente}}/{{verticale?}}/{0}/{{id}}", ResourceName );
            Func<NancyContext, Boolean> condition = ctx =>
            {
                return IsValidResourceName( ctx );
            };
            // ReSharper disable once PossibleNullReferenceException
            Delete[DeleteOpId, pattern, condition] = _ => Handle( RequestContext.Delete, manager =>
            {
                var id = (String)_.id ?? String.Empty;
                if ( String.IsNullOrEmpty( id ) ) throw new BadRequestException( "mandatory parameter 'id' not specified" );

                var param = GetAdditionalParameters( RequestContext.Delete );
                if ( Logger.IsDebugEnabled() )
                {
                    var p = String.Join( "|", param.Select( p1 => String.Format( "{0}-{1}", p1.Key, p1.Value ) ) );
                    Logger.Debug( "Delete: {0} =>  id='{1}', params='{2}' ", ResourceName, id, p );
                }

                var request = new DeleteParams( id, param );
                var result = manager.Delete( request );
                System.Diagnostics.Debug.Assert( result != null, "result != null" );

                var response = (Response)result.Content;
                response.StatusCode = (HttpStatusCode)result.StatusCode;
                response.ContentType = result.ContentType;
                return response;
            } );
        }

        /// <summary>
        /// Splits ResourceName at the first uppercase letter after position 0 into a parent and a
        /// child, and builds a nested path from them. "ServiziSecurity" gives parent "Servizi" and
        /// child "Security", so the pattern is
        /// {ambiente}/{verticale?}/Servizi/{id}/Security/{internalid}.
        /// </summary>
        private String InternalPath()
        {
            var pos = 1;
            // Starts at 1 so the leading character never becomes the split point. The loop ends at
            // the first uppercase letter, or at the end of the name when there is none.
            for ( ; pos < ResourceName.Length; pos++ )
            {
                var c = ResourceName[pos];
                if ( Char.IsUpper( c ) ) break;
            }

            // With no uppercase letter after the first character, pos equals the length: parent is
            // the whole name and child is an empty string.
            var parent = ResourceName.Substring( 0, pos );
            var child = ResourceName.Substring( pos );

            // E.g.: {ambiente}/{verticale?}/servizi/12345/security/4444
            return String.Format( "{{ambiente}}/{{verticale?}}/{0}/{{id}}/{1}/{{internalid}}", parent, child );
        }

        /// <summary>
        /// Registers GET on the nested path with no extra condition, so any GET that matches the
        /// pattern reaches it. Missing id or internalid captures are passed on as empty strings
        /// inside InternalGetByIdParams.
        /// </summary>
        private void ConfigureInternalGetById()
        {
            var pattern = InternalPath();

            Get[InternalGetByIdOpId, pattern] = _ => Handle( RequestContext.GetById, manager =>
            {
                var id = (String)_.id ?? String.Empty;
                var internalId = (String)_.internalid ?? String.Empty;

                var param = GetAdditionalParameters( RequestContext.GetById );
                if ( Logger.IsDebugEnabled() )
                {
                    var p = String.Join( "|", param.Select( p1 => String.Format( "{0}-{1}", p1.Key, p1.Value ) ) );
                    Logger.Debug( "InternalGetById: {0} => id='{1}', internalId='{2}', params='{3}'", ResourceName, id, internalId, p );
                }

                var request = new InternalGetByIdParams( id, param, internalId );
                var result = manager.GetById( request );
                System.Diagnostics.Debug.Assert( result != null, "result != null" );

                Response response;
                var dto = result.DTO;
                if ( dto == null )
                {
                    // The not-found text uses the parent id, not internalId.
                    response = String.Format( ResourceNotFoundErrorTemplate, id );
                    response.ContentType = result.ContentType;
                }
                else
                {
                    response = ResponseUtils.Serialize( this, dto );
                    System.Diagnostics.Debug.Assert( !String.Equals( "text/html", response.ContentType, StringComparison.OrdinalIgnoreCase ), "!String.Equals('text/html', response.ContentType, Keys.StrComp)" );
                }

                response.StatusCode = (HttpStatusCode)result.StatusCode;
                return response;
            } );
        }

        private void ConfigureInternalValidate()
        {
            // The nested pattern already contains the parent and child names as literals, so this
            // condition only checks _op and does not call IsValidResourceName.
            var pattern = InternalPath();

            Func<NancyContext, Boolean> condition = ctx =>
            {
                String op = ctx.Request.Query._op;
                return String.Equals( "validate", op, StringComparison.OrdinalIgnoreCase );
            };
            Post[InternalValidateOpId, pattern, condition] = _ => Handle( RequestContext.Validate, manager =>
            {
                var id = (String)_.id ?? String.Empty;
                var internalId = (String)_.internalid ?? String.Empty;

                var body = Request.Body.AsString();
                var param = GetAdditionalParameters( RequestContext.Validate );
                if ( Logger.IsDebugEnabled() )
                {
                    var p = String.Join( "|", param.Select( p1 => String.Format( "{0}-{1}", p1.Key, p1.Value ) ) );
                    Logger.Debug( "InternalValidate: {0} => id='{1}', internalId='{2}', params='{3}', body='{4}'", ResourceName, id, internalId, p, body );
                }

                var isRequestInXml = this.IsXmlRequest();
                var dto = manager.MapDTO( body, isRequestInXml );
                // A body that maps to no DTO is rejected before the manager is called.
                if ( dto == null )
                {
                    throw new BadRequestException( "invalid request: expected a valid 'IDTO' but was 'NULL'" );
                }

                // Unlike ValidateParams, this carries both the parent id and internalId alongside
                // the DTO.
                var request = new InternalValidateParams( dto, param, id, internalId );
                var result = manager.Validate( request );
                System.Diagnostics.Debug.Assert( result != null, "result != null" );

                dto = result.DTO;
                System.Diagnostics.Debug.Assert( dto != null, "dto != null" );
                var response = ResponseUtils.Serialize( this, dto );
                System.Diagnostics.Debug.Assert( !String.Equals( "text/html", response.ContentType, StringComparison.OrdinalIgnoreCase ), "!String.Equals('text/html', response.ContentType, Keys.StrComp)" );
                response.StatusCode = (HttpStatusCode)result.StatusCode;
                return response;
            } );
        }

        /// <summary>
        /// Registers POST on the nested path for _op=validateproperties. The whole form, including
        /// any "id" key, is passed to the manager; the top-level ValidateProperties strips that
        /// key.
        /// </summary>
        private void ConfigureInternalValidateProperties()
        {
            var pattern = InternalPath();

            Func<NancyContext, Boolean> condition = ctx =>
            {
                String op = ctx.Request.Query._op;
                return String.Equals( "validateproperties", op, StringComparison.OrdinalIgnoreCase );
            };
            Post[InternalValidatePropertiesOpId, pattern, condition] = _ => Handle( RequestContext.ValidateProperties, manager =>
            {
                var id = (String)_.id ?? String.Empty;
                var internalId = (String)_.internalid ?? String.Empty;

                var param = GetAdditionalParameters( RequestContext.ValidateProperties );
                var form = Request.Form as IDictionary<string, Object>;
                System.Diagnostics.Debug.Assert( form != null, "form != null" );
                if ( Logger.IsDebugEnabled() )
                {
                    var pp = String.Join( "|", param.Select( p => String.Format( "{0}-{1}", p.Key, p.Value ) ) );
                    var ff = String.Join( "|", form.Select( p => String.Format( "{0}-{1}", p.Key, p.Value ) ) );
                    Logger.Debug( "InternalValidateProperties: {0} => id='{1}', internalId='{2}', params='{3}', form='{4}'", ResourceName, id, internalId, pp, ff );
                }

                var request = new InternalValidatePropertiesParams( id, form, param, internalId );
                var result = manager.ValidateProperties( request );
                System.Diagnostics.Debug.Assert( result != null, "result != null" );

                var dto = result.DTO;
                System.Diagnostics.Debug.Assert( dto != null, "dto != null" );
                var response = ResponseUtils.Serialize( this, dto );
                System.Diagnostics.Debug.Assert( !String.Equals( "text/html", response.ContentType, StringComparison.OrdinalIgnoreCase ), "!String.Equals('text/html', response.ContentType, Keys.StrComp)" );
                response.StatusCode = (HttpStatusCode)result.StatusCode;
                return response;
            } );
        }
        #endregion


        #region AddToGet, AddToPost, AddToPut, AddToDelete
        /// <summary>
        /// This method allow to add new endpoint in GET.
        /// </summary>
        /// <typeparam name="TManager"></typeparam>
        /// <param name="operationId">Name of handler function and endpoint.</param>
        /// <param name="func">Function to call when route called.</param>
        /// <param name="pattern">Pattern if needed.</param>
        /// <param name="condition">Condition to process route.</param>
        [Obsolete("Da dismettere. Questo metodo infatti permette di aggiungere nuovi endpoint in GET ma la loro condizione non viene mai valutata perchè ricade sempre nella casistica della Get By Id standard.")]
        protected void AddToGet<TManager>(String operationId, Func<RequestParams<TManager>, Response> func, String pattern = null, Func<NancyContext, Boolean> condition = null) where TManager : class, IManager
        {
            AddTo(operationId, RequestType.Get, func, pattern, condition);
        }

        /// <summary>
        /// This method allow to add new endpoint in POST.
        /// </summary>
        /// <typeparam name="TManager"></typeparam>
        /// <param name="operationId">Name of handler function and endpoint.</param>
        /// <param name="func">Function to call when route called.</param>
        /// <param name="pattern">Pattern if needed.</param>
        /// <param name="condition">Condition to process route.</param>
        protected void AddToPost<TManager>(String operationId, Func<RequestParams<TManager>, Response> func, String pattern = null, Func<NancyContext, Boolean> condition = null) where TManager : class, IManager
        {
            // Thin wrappers around AddTo that only choose the HTTP verb. The route path is always
            // placed under {ambiente}/{verticale?}/{ResourceName}/.
            AddTo(operationId, RequestType.Post, func, pattern, condition);
        }

        /// <summary>
        /// This method allow to add new endpoint in PUT.
        /// </summary>
        /// <typeparam name="TManager"></typeparam>
        /// <param name="operationId">Name of handler function and endpoint.</param>
        /// <param name="func">Function to call when route called.</param>
        /// <param name="pattern">Pattern if needed.</param>
        /// <param name="condition">Condition to process route.</param>
        protected void AddToPut<TManager>(String operationId, Func<RequestParams<TManager>, Response> func, String pattern = null, Func<NancyContext, Boolean> condition = null) where TManager : class, IManager
        {
            AddTo(operationId, RequestType.Put, func, pattern, condition);
        }

        /// <summary>
        /// This method allow to add new endpoint in DELETE.
        /// </summary>
        /// <typeparam name="TManager"></typeparam>
        /// <param name="operationId">Name of handler function and endpoint.</param>
        /// <param name="func">Function to call when route called.</param>
        /// <param name="pattern">Pattern if needed.</param>
        /// <param name="condition">Condition to process route.</param>
        protected void AddToDelete<TManager>(String operationId, Func<RequestParams<TManager>, Response> func, String pattern = null, Func<NancyContext, Boolean> condition = null) where TManager : class, IManager
        {
            AddTo(operationId, RequestType.Delete, func, pattern, condition);
        }
        
        /// <summary>
        /// This method add a new action in Nancy route.
        /// </summary>
        /// <typeparam name="TManager">Manager used from controller instance.</typeparam>
        /// <param name="operationId">Name of handler function and endpoint.</param>        
        /// <param name="requestType">Type of endpoint</param>
        /// <param name="func">Function to call when route called.</param>
        /// <param name="pattern">Pattern if needed.</param>
        /// <param name="condition">Condition to process route.</param>
        private void AddTo<TManager>(String operationId, RequestType requestType, Func<RequestParams<TManager>, Response> func, String pattern, Func<NancyContext, Boolean> condition) where TManager : class, IManager
        {            
            // Arguments are checked when the route is added, not on each request. An empty
            // operationId or a null func throws during registration, typically from a subclass
            // constructor.
            if ( String.IsNullOrEmpty( operationId ) )
                throw new ArgumentNullException( "operationId" );

            if ( func == null )
                throw new ArgumentNullException( "func" );

            if ( pattern == null )
                pattern = String.Empty;

            // A null condition becomes one that accepts every request matching the path.
            if ( condition == null )
                condition = context => true; // default route condition, that always ends in normal route in current Controller

            RouteBuilder builder;
            // Maps the verb to Nancy's matching RouteBuilder. Any other RequestType value throws
            // at registration time.
            switch ( requestType )
            {
                case RequestType.Get:
                    builder = Get;
                    break;
                case RequestType.Post:
                    builder = Post;
                    break;
                case RequestType.Put:
                    builder = Put;
                    break;
                case RequestType.Delete:
                    builder = Delete;
                    break;
                default:
                    var message = String.Format("RequestType unhandled: {0}", requestType);
                    throw new ArgumentOutOfRangeException("requestType", requestType, message);
            }

            // Build target endpoint
            var path = String.Format("{{ambiente}}/{{verticale?}}/{0}/{1}", ResourceName, pattern.TrimStart( '/' ));

            // Uses RequestContext.Additional, so the manager's ComSupportRequired and Initialize
            // receive that context. GetAdditionalParameters also returns an empty dictionary for
            // it unless overridden.
            builder[operationId, path, condition] = _ => Handle( RequestContext.Additional, manager =>
            {
                var @params = GetAdditionalParameters( RequestContext.Additional );
                if (Logger.IsDebugEnabled())
                {
                    var p = String.Join("|", @params.Select(p1 => String.Format("{0}-{1}", p1.Key, p1.Value)));
                    Logger.Debug("CustomAction: {0} => requestType='{1}', params='{2}'", path, requestType, p);
                }

                System.Diagnostics.Debug.Assert(manager != null, "manager != null");
                // The manager is resolved by resource name, not by type, so it may not be a
                // TManager. A mismatch throws an ArgumentException naming both types, which Wrap
                // turns into a 500 response carrying that message.
                var typedManager = manager as TManager;
                if ( typedManager == null )
                {
                    var message = String.Format( "Expected manager '{0}', but was '{1}'", typeof( TManager ).Name, manager.GetType().Name );
                    throw new ArgumentException( message, "func" );
                }

                // The custom handler receives the raw route parameters, the extra parameters and
                // the typed manager in one object.
                var request = new RequestParams<TManager>( _, @params, typedManager );
                return func( request );
            } );
        }
        #endregion

        #region Auth / Session / Culture Methods

        /// <summary>
        /// Reads a claim of the current OWIN user. A missing user, a missing claim and an empty
        /// claim value all throw ForbiddenException with the same "Forbidden" text; only the log
        /// tells the three cases apart.
        /// </summary>
        private String GetClaimValue( string claimKey )
        {
            if ( String.IsNullOrEmpty( claimKey ) ) throw new ArgumentNullException( "claimKey" );

            ClaimsPrincipal user = this.Context.GetMSOwinUser();
            if ( user == null )
            {
                if ( Logger.IsErrorEnabled() ) Logger.Error( "Context.GetMSOwinUser null" );
                throw new ForbiddenException( "Forbidden" );
            }

            bool hasClaim = user.HasClaim( claimKey );
            if ( !hasClaim )
            {
                if ( Logger.IsErrorEnabled() ) Logger.Error( "claim '{0}' not found for principal '{1}'", claimKey, user );
                throw new ForbiddenException( "Forbidden" );
            }

            var claimValue = user.GetClaim( claimKey );
            if ( !String.IsNullOrEmpty( claimValue ) )
                return claimValue;

            if ( Logger.IsErrorEnabled() ) Logger.Error( "claim '{0}' is 'NULL' for principal '{1}'", claimKey, user );
            throw new ForbiddenException( "Forbidden" );
        }

        /// <summary>
        /// The scope claim must equal env ignoring case: env "prod" with scope "PROD" passes, while
        /// scope "test" throws ForbiddenException. The connection-string claim is read only after
        /// that check succeeds.
        /// </summary>
        protected String GetConnectionString( String env )
        {
            if ( String.IsNullOrEmpty( env ) ) throw new ArgumentNullException( "env" );

            var scope = GetClaimValue( "webapi:authentication:scope" );
            if ( !String.Equals( env, scope, StringComparison.OrdinalIgnoreCase ) )
            {
                if ( Logger.IsErrorEnabled() ) Logger.Error( "scope '{0}' not valid for env '{1}'", scope, env );
                throw new ForbiddenException( "Forbidden" );
            }

            return GetClaimValue( "webapi:connection_string" );
        }

        /// <summary>
        /// The user name always comes from the claim. A "utente" query value is accepted only when
        /// it matches the claim ignoring case, so it can change only the letter case: claim "admin"
        /// with query "ADMIN" gives "ADMIN", and any other value is ignored.
        /// </summary>
        private String GetUtente()
        {
            var utente = GetClaimValue( "webapi:application_user" );

            // ReSharper disable once UseIndexedProperty
            String val = this.Request.Query.utente;
            if ( val != null && String.Equals( val, utente, StringComparison.OrdinalIgnoreCase ) )
            {
                // the param is taken only when it names the claim's user, whatever its letter case
                if ( Logger.IsInfoEnabled() ) Logger.Info( "Overridden param 'utente' found in 'Request.Query'" );
                utente = val;
            }

            return utente;
        }

        /// <summary>
        /// The claim is read first, so a missing company claim throws ForbiddenException even if
        /// the query supplies "azienda". After that, any non-null query value replaces the claim;
        /// an empty one later becomes "0" in InitializeSession.
        /// </summary>
        private String GetAzienda()
        {
            var azienda = GetClaimValue( "webapi:id_default_azienda" );

            // ReSharper disable once UseIndexedProperty
            String val = this.Request.Query.azienda;
            if ( val != null )
            {
                // allow override param !
                if ( Logger.IsInfoEnabled() ) Logger.Info( "Overridden param 'azienda' found in 'Request.Query'" );
                azienda = val;
            }

            return azienda;
        }

        /// <summary>
        /// Merges the method, the path, the query and then the form into one dictionary. An earlier
        /// source wins on a duplicate key, so a query parameter named "_path" is dropped, and a
        /// form field with the same name as a query parameter is dropped too. Each drop is logged
        /// as a warning. The result goes to manager.ComSupportRequired.
        /// </summary>
        private IDictionary<String, Object> GetRequestParams()
        {
            var parameters = new Dictionary<String, Object>();
            parameters.Add( MethodKey, this.Request.Method );
            parameters.Add( PathKey, this.Request.Path );

            var query = this.Request.Query as IDictionary<String, Object>;
            foreach ( var key in query.Keys )
            {
                if ( parameters.ContainsKey( key ) )
                {
                    if ( Logger.IsWarnEnabled() ) Logger.Warn( "GetRequestParams: 'Request.Query' param '{0}' ignored => param with the same key already defined in 'Request.Method|Path'", key );
                    continue;
                }

                var queryValue = query[key];
                parameters.Add( key, queryValue );
            }

            // NB: i parametri in Form, non obbligatori, possono essere in Post (es. Upload)
            var form = this.Request.Form as IDictionary<String, Object>;
            foreach ( var key in form.Keys )
            {
                if ( parameters.ContainsKey( key ) )
                {
                    if ( Logger.IsWarnEnabled() ) Logger.Warn( "GetRequestParams: 'Request.Form' param '{0}' ignored => param with the same key already defined in 'Request.Query'", key );
                    continue;
                }
                var formValue = form[key];
                parameters.Add( key, formValue );
            }

            return parameters;
        }

        /// <summary>
        /// Builds the account and configuration for the request's session from the route's
        /// "ambiente", the claims and the query, then creates the session. It returns false only
        /// when "ambiente" or the user name is empty, which the Handle methods turn into a "session
        /// not created" bad request. Claim failures throw ForbiddenException instead.
        /// </summary>
        private Boolean InitializeSession()
        {
            String ambiente = this.Context.Parameters.ambiente;
            if ( String.IsNullOrEmpty( ambiente ) )
            {
                if ( Logger.IsInfoEnabled() ) Logger.Info( "Invalid SessionData: param 'ambiente' not found" );
                return false;
            }

            var utente = GetUtente();
            if ( String.IsNullOrEmpty( utente ) )
            {
                if ( Logger.IsInfoEnabled() ) Logger.Info( "Invalid SessionData: param 'utente' not found" );
                return false;
            }

            var azienda = GetAzienda();
            if ( String.IsNullOrEmpty( azienda ) )
            {
                if ( Logger.IsInfoEnabled() ) Logger.Info( "Incomplete SessionData: param 'azienda' not found: using '0' as default value" );
                // A missing company code defaults to "0" instead of failing the request.
                azienda = "0";
            }
            if ( Logger.IsDebugEnabled() ) Logger.Debug( "Query params: utente='{0}', azienda='{1}', ambiente='{2}'", utente, azienda, ambiente );

            // Fails with ForbiddenException when the authentication scope claim does not match
            // "ambiente".
            var connectionString = GetConnectionString( ambiente );
            Debug.Assert( !String.IsNullOrEmpty( connectionString ), "!String.IsNullOrEmpty(connectionString)" );
            // Used only to log the server and database names. A connection string in the wrong
            // format makes the builder throw, which Wrap reports as a 500.
            var csb = new SqlConnectionStringBuilder( connectionString );

            if ( Logger.IsInfoEnabled() ) Logger.Info( "Environment: UserName='{0}', CompanyCode='{1}', Server='{2}', Database='{3}'", utente, azienda, csb.DataSource, csb.InitialCatalog );

            IUserAccount account = new UserAccount
                                       {
                                           UserName = utente,
                                       };
            // WorkingDate is the local time when the request is handled, and PermissionsContext
            // comes from the virtual PermissionContext, so subclasses can change the permission
            // scope.
            var config = new UserConfiguration
                             {
                                 WorkingDate = DateTime.Now,
                                 CompanyCode = azienda,
                                 IsMultiDb = true,
                                 PermissionsContext = this.PermissionContext
                             };
            ((IUserConfiguration)config).ConnectionString = connectionString;

            // NB: viene raccolto il Language Code corrente e impostata la cultura corrente per le risorse restituite nel messaggio
            // http://datatracker.ietf.org/doc/draft-ietf-httpbis-p6-cache/ - 7.4 Storing Variants
            // http://datatracker.ietf.org/doc/draft-ietf-httpbis-p2-semantics/ - 8.4.3 Quality Values
            var culture = BuiltInCultureConventions.HeaderCulture( this.Context );
            // With no culture taken from the Accept-Language header, config.Culture keeps the
            // value it already has.
            if ( culture != null )
            {
                var aly = new AlyCE.Common.Environment.AlyCECulture( culture.Name );
                if ( Logger.IsInfoEnabled() ) Logger.Info( "Specific culture '{0}' (from 'Accept-Language' header)", aly );
                config.Culture = aly;
            }

            if ( Logger.IsDebugEnabled() ) Logger.Debug( "Session params: account='{0}', config='{1}'", account, config );
            InternalCreateSession( account, config );
            return true;
        }

        /// <summary>
        /// Creates the session first and only then runs the license and version checks. The session
        /// is not destroyed here: when this runs under Handle, the caller's finally block calls
        /// DestroySession even if a check throws.
        /// </summary>
        protected void InternalCreateSession( IUserAccount account, IUserConfiguration config )
        {
            if ( account == null ) throw new ArgumentNullException( "account" );
            if ( config == null ) throw new ArgumentNullException( "config" );

            var stopwatch = Stopwatch.StartNew();
            var manager = SessionProviderManager.Current;
            var session = manager.CreateSession( account, config );
            Debug.Assert( session != null, "session != null" );

            try
            {
                const Int64 Serial = 5070;

                var license = LicenseChecker.CheckLicense( Serial );
                // A null license counts as a pass; only a license that is present and invalid is
                // rejected.
                if ( license != null && !license.IsValid )
                {
                    var message = String.Format( "license '{0}' not valid", Serial );
                    if ( Logger.IsErrorEnabled() ) Logger.Error( "LicenseChecker.CheckLicense: {0}", message );
                    throw new InvalidLicenseException( message );
                }

                VersionChecker.CheckVersion();
            }
            catch ( InvalidLicenseException ilex )
            {
                if ( Logger.IsErrorEnabled() )
                {
                    Logger.Error( "CheckLicense/Version => license exception: {0}", ilex.Message );
                    Logger.Error( ilex );
                }
                // The response carries only "invalid license" or "invalid version"; the details
                // are written to the log.
                throw new ForbiddenException( "invalid license" );
            }
            catch ( InvalidVersionException ivex )
            {
                if ( Logger.IsErrorEnabled() )
                {
                    Logger.Error( "CheckLicense/Version => version exception: {0}", ivex.Message );
                    Logger.Error( ivex );
                }
                throw new ForbiddenException( "invalid version" );
            }
            catch ( Exception ex )
            {
                if ( Logger.IsErrorEnabled() )
                {
                    Logger.Error( "CheckLicense/Version => unexpected exception: {0}", ex.Message );
                    Logger.Error( ex );
                }
                // Rethrows with the original stack; Wrap then builds a 500 response from the
                // message.
                throw;
            }

            stopwatch.Stop();
            if ( Logger.IsTraceEnabled() ) Logger.Trace( "InternalCreateSession: elapsed='{0}'", stopwatch.Elapsed );
        }

        /// <summary>
        /// Called from finally blocks. Errors are logged and swallowed so that they cannot replace
        /// the response or an exception that is already propagating.
        /// </summary>
        private static void DestroySession()
        {
            try
            {
                SessionProviderManager.Current.DestroyCurrentSession();
            }
            catch ( Exception ex )
            {
                if ( Logger.IsErrorEnabled() )
                {
                    Logger.Error( "DestroySession: unexpected error thrown" );
                    Logger.Error( ex );
                }
            }
        }

        #endregion

        #region Handle Methods and GetManager

        /// <summary>
        /// Turns any exception from func into a plain-text response. A BaseHttpException keeps its
        /// own status code, with its message as the body; any other exception gives 500. Handlers
        /// can therefore signal HTTP errors simply by throwing.
        /// </summary>
        private Response Wrap( Func<Response> func )
        {
            if ( func == null ) throw new ArgumentNullException( "func" );

            try
            {
                return func();
            }
            catch ( BaseHttpException bhex )
            {
                var error = bhex.Message;
                if ( Logger.IsErrorEnabled() )
                {
                    Logger.Error( "Exception thrown: {0}", error );
                    Logger.Error( bhex );
                }

                Response bhResponse = error;
                bhResponse.StatusCode = bhex.StatusCode;
                return bhResponse;
            }
            catch ( Exception ex )
            {
                if ( Logger.IsErrorEnabled() )
                {
                    Logger.Error( "Exception thrown: {0}, inner {1}", ex.Message, ex.InnerException == null
                                                                                      ? String.Empty
                                                                                      : ex.InnerException.Message );
                    Logger.Error( ex );
                }

                // The body is the message, a newline, then the inner exception's message. When
                // there is no inner exception, the body ends with the newline.
                Response exResponse = String.Format( "{0}\n{1}", ex.Message, ex.InnerException == null
                                                                                 ? String.Empty
                                                                                 : ex.InnerException.Message );
                exResponse.StatusCode = HttpStatusCode.InternalServerError;
                return exResponse;
            }
        }

        /// <summary>
        /// Ritorna un <see cref="Response"/> in risposta ad una chiamata service controller
        /// con inizializzazione di una <see cref="ISession"/> senza operazione di CRUD da effettuare.
        /// </summary>
        /// <param name="handler">Il metodo da chiamare.</param>
        /// <returns>Un <see cref="Response"/> in risposta ad una chiamata service controller.</returns>
        protected Response Handle( Func<Response> handler )
        {
            // Session-only variant for handlers that need no manager: it opens the session, runs
            // the handler, stamps Content-Language and destroys the session, all inside Wrap.
            if ( handler == null ) throw new ArgumentNullException( "handler" );

            return Wrap( () =>
                         {
                             try
                             {
                                 if ( Logger.IsTraceEnabled() ) Logger.Trace( "Init START" );
                                 var stopwatch = Stopwatch.StartNew();
                                 // Inside the try block, so the finally block still destroys a
                                 // session that was partly set up.
                                 if ( !InitializeSession() ) throw new BadRequestException( "session not created" );
                                 var session = FrameworkServices.Session;
                                 Debug.Assert( session != null );
                                 stopwatch.Stop();
                                 if ( Logger.IsTraceEnabled() ) Logger.Trace( "Init END: '{0}'", stopwatch.Elapsed );

                                 if ( Logger.IsTraceEnabled() ) Logger.Trace( "Handle START" );
                                 stopwatch.Restart();
                                 Debug.Assert( !session.ContainsErrors, "!session.ContainsErrors" );
                                 var response = handler();
                                 Debug.Assert( !session.ContainsErrors, "!session.ContainsErrors" );
                                 stopwatch.Stop();
                                 if ( Logger.IsTraceEnabled() ) Logger.Trace( "Handle END: '{0}'", stopwatch.Elapsed );

                                 // Read after the handler runs, so the header reports whatever UI
                                 // culture the thread has at that point.
                                 var culture = Thread.CurrentThread.CurrentUICulture.Name;
                                 response.Headers["Content-Language"] = culture;
                                 return response;
                             }
                             finally
                             {
                                 DestroySession();
                             }
                         } );
        }

        /// <summary>
        /// Ritorna un <see cref="Response"/> in risposta ad una chiamata service controller
        /// con inizializzazione di una <see cref="ISession"/> in base alla <see cref="RequestContext"/> specificata.
        /// </summary>
        /// <param name="context">Il tipo di chiamata.</param>
        /// <param name="handler">Il metodo da chiamare.</param>
        /// <returns>Un <see cref="Response"/> in risposta ad una chiamata service controller.</returns>
        protected Response Handle( RequestContext context, Func<IManager, Response> handler )
        {
            // Resolves the manager on the request thread and then asks it whether COM support is
            // needed. If not, InternalHandle runs on the calling thread. Otherwise InternalHandle
            // is queued on the shared STA scheduler, and this call blocks until that task returns
            // its response.
            if ( handler == null ) throw new ArgumentNullException( "handler" );

            IManager manager = null;
            // Wrap turns a failed lookup into an error response. On success the lambda returns
            // null, and that null is the signal to go on with the captured manager.
            var response = Wrap( () =>
                                     {
                                         // NB: risolve il manager (solleva eventualmente eccezione con HTTP status code se non è possibile risolvere il manager)
                                         // NB: questa volta l'handler lambda viene ignorato: viene solamente risolto il manager
                                         manager = ResolveManager();
                                         return null;
                                     } );
            if ( response != null ) return response;

            // Parameters are collected on the request thread before any switch to the STA
            // scheduler.
            var parameters = GetRequestParams();

            Debug.Assert( manager != null, "manager != null" );
            var comSupportRequired = manager.ComSupportRequired( context, parameters );
            if ( !comSupportRequired )
            {
                if ( Logger.IsDebugEnabled() ) Logger.Debug( "COM support not required: plain 'InternalHandle' called" );
                return InternalHandle( context, handler, manager );
            }

            if ( Logger.IsInfoEnabled() ) Logger.Info( "COM support REQUIRED: STA+Task 'InternalHandle' called" );

            Task<Response> task;
            // Holding StaSyncLock while reading _scheduler prevents ResetStaScheduler from
            // disposing or swapping it while the task is being queued.
            lock ( StaSyncLock )
            {
                // NB: STA+Task !!!
                task = Task.Factory.StartNew( state =>
                                       {
                                           // The context, handler and manager travel as the task's
                                           // state array and are unpacked on the STA thread.
                                           var values = (Object[])state;
                                           var ctx = (RequestContext)values[0];
                                           var hnd = (Func<IManager, Response>)values[1];
                                           var mgr = (IManager)values[2];
                                           return InternalHandle( ctx, hnd, mgr );
                                       }, new Object[] { context, handler, manager }, CancellationToken.None, TaskCreationOptions.None, _scheduler );
            }

            // NB: Task reference type   ==>   using
            using ( task )
            {
                // NB: il Task va in Deadlock se non viene richiamato ConfigureAwait()/GetAwaiter()
                var result = task.ConfigureAwait( false ).GetAwaiter().GetResult();
                // NB: con <see cref="Task.WaitAll()"/>, <see cref="Task.Result"/> e <see cref="Task.RunSynchronously()"/> STA+Task va in deadlock
                return result;
            }
        }

        /// <summary>
        /// Runs one CRUD call: it opens the session, initializes the manager, then runs the
        /// handler. If the session has collected errors, the handler's response is discarded and
        /// the first error's description is thrown as a bad request. The session is destroyed in
        /// every case.
        /// </summary>
        private Response InternalHandle( RequestContext context, Func<IManager, Response> handler, IManager manager )
        {
            return Wrap( () =>
                         {
                             try
                             {
                                 if ( Logger.IsTraceEnabled() ) Logger.Trace( "InitCRUD START" );
                                 var stopwatch = Stopwatch.StartNew();
                                 if ( !InitializeSession() ) throw new BadRequestException( "session not created" );
                                 InitializeManager( context, manager );
                                 stopwatch.Stop();
                                 if ( Logger.IsTraceEnabled() ) Logger.Trace( "InitCRUD END: '{0}'", stopwatch.Elapsed );

                                 if ( Logger.IsTraceEnabled() ) Logger.Trace( "HandleCRUD START" );
                                 stopwatch.Restart();
                                 var session = FrameworkServices.Session;
                                 Debug.Assert( !session.ContainsErrors, "!session.ContainsErrors" );
                                 var response = handler( manager );
                                 stopwatch.Stop();
                                 if ( Logger.IsTraceEnabled() ) Logger.Trace( "HandleCRUD END: '{0}'", stopwatch.Elapsed );
                                 // Errors recorded in the session by business code win over the
                                 // handler's response, even when the handler returned one
                                 // normally.
                                 if ( !session.ContainsErrors )
                                 {
                                     var culture = Thread.CurrentThread.CurrentUICulture.Name;
                                     response.Headers["Content-Language"] = culture;
                                     return response;
                                 }

                                 var messages = session.MessageBag.TakeErrors();
                                 // Only the first error's description reaches the caller; the
                                 // whole first message is logged.
                                 var first = messages.First();
                                 if ( Logger.IsErrorEnabled() ) Logger.Error( "BusinessOp failed: {0}", first );
                                 throw new BadRequestException( first.Description );
                             }
                             finally
                             {
                                 DestroySession();
                             }
                         } );
        }

        /// <summary>
        /// Derives the manager key from ResourceName by removing every underscore and appending the
        /// title-cased vertical. ResourceName "Servizi_Ext" with the route value "hotel" gives
        /// "ServiziExtHotel"; without a vertical the key is "ServiziExt".
        /// </summary>
        private IManager ResolveManager()
        {
            // NB: utilizzato per ricavare il nome della risorsa che viene utilizzato per il matching 1:1 con il nome del servizio manager associato
            var name = ResourceName;
            // An empty resource name resolves to a NullManager without touching the container.
            if ( String.IsNullOrEmpty( name ) ) return new Managers.NullManager();

            const String TrimmedChar = "_";
            if ( !(name.IndexOf( TrimmedChar, StringComparison.Ordinal ) == -1) )
            {
                name = name.Replace( TrimmedChar, String.Empty );
                if ( Logger.IsInfoEnabled() ) Logger.Info( "Removed '{0}' to ResourceName '{1}' => '{2}'", TrimmedChar, ResourceName, name );
            }

            var verticale2 = VerticaleName;
            // NB: se l'app specifica di tipo verticale non c'è nessuna verticale: viene utilizzato il servizio manager associato alla verticale Alyante (nessuna modifica del nome risorsa necessaria)
            if ( !String.IsNullOrEmpty( verticale2 ) )
            {
                var resourceName = String.Concat( name, verticale2 );
                if ( Logger.IsInfoEnabled() ) Logger.Info( "Added VerticaleName '{0}' to ResourceName '{1}' => '{2}'", verticale2, name, resourceName );
                name = resourceName;
            }

            var container = IoCContainer.Instance;
            try
            {
                // NB: restituisce il manager associato alla risorsa
                return container.Resolve<IManager>( name );
            }
            catch ( Exception ex )
            {
                var message = String.Format( "Expected manager '{0}' not found", name );
                // Any resolution failure becomes a NotFoundException that names the key and keeps
                // the original as inner exception; Handle returns it through Wrap.
                throw new NotFoundException( message, ex );
            }
        }

        /// <summary>
        /// Initializes the manager for the context first. It then asks ComSupportRequired again,
        /// with freshly collected parameters, and when support is needed it adds a
        /// ComWrapperAppConfigInfo to the current session's application configuration.
        /// </summary>
        private void InitializeManager( RequestContext context, IManager manager )
        {
            if ( manager == null ) throw new ArgumentNullException( "manager" );

            manager.Initialize( context );

            var parameters = GetRequestParams();
            var interop = manager.ComSupportRequired( context, parameters );
            if ( !interop ) return;
            var session = FrameworkServices.Session;
            var appConfigs = session.ApplicationConfiguration;
            appConfigs.AddConfiguration( new ComWrapperAppConfigInfo() );
            if ( Logger.IsDebugEnabled() ) Logger.Debug( "Added 'ComWrapperAppConfigInfo' to session" );
        }

        #endregion

        #region Policies Administration

        /// <summary>
        /// Defaults to the controller's full type name, including the namespace. InitializeSession
        /// passes it to UserConfiguration.PermissionsContext.
        /// </summary>
        public virtual String PermissionContext
        {
            get { return this.GetType().FullName; }
        }

        /// <summary>
        /// Parses the body straight into a SearchGroupDTO, as XML or JSON depending on the request,
        /// instead of going through manager.MapDTO. An unparsable body that yields null is rejected
        /// as a bad request before the manager is called.
        /// </summary>
        private Response Search( IManager manager )
        {
            var param = GetAdditionalParameters( RequestContext.Search );
            var xml = Request.Body.AsString();
            if ( Logger.IsDebugEnabled() )
            {
                var p = String.Join( "|", param.Select( p1 => String.Format( "{0}-{1}", p1.Key, p1.Value ) ) );
                Logger.Debug( "Search: {0} => params='{1}', body='{2}'", ResourceName, p, xml );
            }
            var isRequestInXml = this.IsXmlRequest();
            var dto = isRequestInXml ? Utils.FromXml<SearchGroupDTO>( xml ) : Utils.FromJson<SearchGroupDTO>( xml );
            if ( dto == null )
            {
                throw new BadRequestException( "invalid request: expected a valid 'SearchGroupDTO' but was 'NULL'" );
            }

            var request = new SearchParams( dto, param );
            var result = manager.Search( request );
            Debug.Assert( result != null, "result != null" );

            var dto1 = result.DTO;
            Debug.Assert( dto1 != null, "dto != null" );
            var response = ResponseUtils.Serialize( this, dto1 );
            Debug.Assert( !String.Equals( "text/html", response.ContentType, StringComparison.OrdinalIgnoreCase ), "!String.Equals('text/html', response.ContentType, Keys.StrComp)" );
            response.StatusCode = (HttpStatusCode)result.StatusCode;
            return response;
        }

        /// <summary>
        /// Same flow as Search, except that manager.MapDTO produces the resource's own DTO type.
        /// The validated DTO returned by the manager is serialised, with the status taken from the
        /// result.
        /// </summary>
        private Response Validate( IManager manager )
        {
            var param = GetAdditionalParameters( RequestContext.Validate );
            var body = Request.Body.AsString();
            if ( Logger.IsDebugEnabled() )
            {
                var p = String.Join( "|", param.Select( p1 => String.Format( "{0}-{1}", p1.Key, p1.Value ) ) );
                Logger.Debug( "Validate: {0} => params='{1}', body='{2}'", ResourceName, p, body );
            }

            var isRequestInXml = this.IsXmlRequest();
            var dto = manager.MapDTO( body, isRequestInXml );
            if ( dto == null )
            {
                throw new BadRequestException( "invalid request: expected a valid 'IDTO' but was 'NULL'" );
            }

            var request = new ValidateParams( dto, param );
            var result = manager.Validate( request );
            Debug.Assert( result != null, "result != null" );

            dto = result.DTO;
            Debug.Assert( dto != null, "dto != null" );
            var response = ResponseUtils.Serialize( this, dto );
            Debug.Assert( !String.Equals( "text/html", response.ContentType, StringComparison.OrdinalIgnoreCase ), "!String.Equals('text/html', response.ContentType, Keys.StrComp)" );
            response.StatusCode = (HttpStatusCode)result.StatusCode;
            return response;
        }

        /// <summary>
        /// Splits the form into the "id" field and everything else. Form keys "id" and "name" leave
        /// only "name" in the body passed to the manager. A form holding nothing but "id" is
        /// rejected as empty.
        /// </summary>
        private Response ValidateProperties( IManager manager )
        {
            var param = GetAdditionalParameters( RequestContext.ValidateProperties );

            var form = Request.Form as IDictionary<String, Object>;
            Debug.Assert( form != null, "form != null" );
            if ( Logger.IsDebugEnabled() )
            {
                var p = String.Join( "|", param.Select( p1 => String.Format( "{0}-{1}", p1.Key, p1.Value ) ) );
                Logger.Debug( "ValidateProperties: {0} => params='{1}'", ResourceName, p );
            }

            // NB: i parametri di 'form' devono essere rimossi (urlencoded) per riottenere solo il body in campo JSON
            var body = form
                          .Where( p => !String.Equals( "id", p.Key, StringComparison.OrdinalIgnoreCase ) )
                          .ToDictionary( p => p.Key, p => p.Value );
            if ( !body.Any() )
            {
                throw new BadRequestException( "invalid request: expected a form request with data but was 'EMPTY'" );
            }
            // SingleOrDefault throws if two keys both match "id" ignoring case, for example "id"
            // and "ID". A missing key yields the default pair, whose null value becomes an empty
            // id.
            var parameterId = form.SingleOrDefault( p => String.Equals( "id", p.Key, StringComparison.OrdinalIgnoreCase ) );
            var id = parameterId.Value as String ?? String.Empty;

            var request = new ValidatePropertiesParams( id, body, param );
            var result = manager.ValidateProperties( request );
            Debug.Assert( result != null, "result != null" );

            var dto = result.DTO;
            Debug.Assert( dto != null, "dto != null" );
            var response = ResponseUtils.Serialize( this, dto );
            Debug.Assert( !String.Equals( "text/html", response.ContentType, StringComparison.OrdinalIgnoreCase ), "!String.Equals('text/html', response.ContentType, Keys.StrComp)" );
            response.StatusCode = (HttpStatusCode)result.StatusCode;
            return response;
        }

        /// <summary>
        /// Has two outcomes. A result without a DTO returns the manager's Content string with its
        /// status and content type. A result with a DTO must have empty Content and is serialised,
        /// and a Location header is added when the manager reports a ResourceId.
        /// </summary>
        private Response Create( IManager manager )
        {
            var xml = Request.Body.AsString();
            var param = GetAdditionalParameters( RequestContext.Create );
            if ( Logger.IsDebugEnabled() )
            {
                var p = String.Join( "|", param.Select( p1 => String.Format( "{0}-{1}", p1.Key, p1.Value ) ) );
                Logger.Debug( "Create: {0} => params='{1}', body='{2}'", ResourceName, p, xml );
            }

            var isRequestInXml = this.IsXmlRequest();
            var dto = manager.MapDTO( xml, isRequestInXml );
            var request = new CreateParams( dto, param );
            var result = manager.Create( request );
            Debug.Assert( result != null, "result != null" );

            var strResult = result.Content;
            if ( result.DTO == null )
            {
                var response = (Response)strResult;
                response.ContentType = result.ContentType;
                response.StatusCode = (HttpStatusCode)result.StatusCode;
                return response;
            }

            // A result carrying both a DTO and text content is treated as inconsistent and ends as
            // an internal server error.
            if ( !String.IsNullOrEmpty( strResult ) )
            {
                var m = String.Format( "Expected EMPTY 'CreateResult.Content' when CreateResult.DTO is VALID, but was '{0}'", strResult );
                if ( Logger.IsErrorEnabled() ) Logger.Error( m );
                throw new InternalServerErrorException( m );
            }

            var result1 = ResponseUtils.Serialize( this, result.DTO );
            Debug.Assert( !String.Equals( "text/html", result1.ContentType, StringComparison.OrdinalIgnoreCase ), "!String.Equals('text/html', response.ContentType, Keys.StrComp)" );
            if ( !String.IsNullOrEmpty( result.ResourceId ) )
            {
                // The trailing slash is trimmed before appending, so "/prod/hotel/Servizi/" with
                // ResourceId "42" gives "/prod/hotel/Servizi/42".
                var url = Request.Url.Path.TrimEnd('/');
                result1.Headers["Location"] = String.Format("{0}/{1}", url, result.ResourceId );
            }
            result1.StatusCode = (HttpStatusCode)result.StatusCode;
            return result1;
        }

        #endregion
    }
}
