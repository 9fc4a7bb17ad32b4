/*
 * Provides the per-request session lifecycle that all handlers share. It resolves the user from
 * the database, chooses the company code, creates a framework session with the it-IT culture, and
 * checks the license and version. It then runs the handler and destroys the session in a finally
 * block. The static constructor loads the logger and registers IoC components from assemblies
 * matching SearchPattern once, before any handler runs. Both Handle overloads turn any exception
 * after their argument checks into an ExceptionResponse.
 */
namespace SolraDex.FenriVia.WFO.Handlers
{
	using System;
	using System.Data.SqlClient;
	using System.Globalization;
	using System.Threading;
	using SolraDex.FenriVia.WFO.Common;
	using SolraDex.FenriVia.WFO.Shared;

	using SolraDex.AlyCE.Common.Authentication;
	using SolraDex.AlyCE.Common.Environment;
	using SolraDex.AlyCE.Interop.Configurations;
	using SolraDex.AlyCE.Services;
	using SolraDex.AlyCE.Shared.Diagnostics;
	using SolraDex.AlyCE.IoC;

	using Diag = System.Diagnostics;

	public abstract class BaseHandler
	{
		/// <summary>
		/// File pattern of the assemblies whose components are registered in the IoC container.
		/// </summary>
		internal const string SearchPattern = "*WFO*Manager*.dll";

		/// <summary>
		/// Selects the branch in GetSessionCompanyCode: true returns the aziendaId parameter
		/// directly, false derives the company from the request.
		/// </summary>
		protected abstract bool TakeAziendaFromParams { get; }
		
		protected static readonly ILogManager Logger;

		static BaseHandler()
		{
			Logger = FrameworkServices.Logger;
			IoCHelper.RegisterIoC(SearchPattern);
		}

		/// <summary>
		/// Reads the connection string first because the user lookup needs it, then nulls it in the
		/// request parameters. The session is created before the license and version checks. If a
		/// check fails, the exception propagates and the caller's finally block destroys the
		/// session.
		/// </summary>
		private void InitializeSession(IRequest request)
		{
			if (request == null)
			{
				throw new ArgumentNullException("request");
			}

			var connectionString = request.TakeParam("connectionstring");
			var username = this.GetSessionUserName(request, connectionString);
			var azienda = this.GetSessionCompanyCode(request);
			
			request.Params["connectionstring"] = null;

			IUserAccount account = new UserAccount();
			account.UserName = username;

			if (Logger.IsWarnEnabled()) {
                Logger.Warn("Visto che WFO non è multilingua e supporta solo l'italiano, forzo la culture it-IT");
            }

			// The same it-IT culture goes to the current thread and to the session configuration,
			// so formatting in the handler follows Italian rules.
			var ci = CultureInfo.CreateSpecificCulture("it-IT");
			Thread.CurrentThread.CurrentCulture = ci;
			Thread.CurrentThread.CurrentUICulture = ci;
			IUserConfiguration configuration = new UserConfiguration(new AlyCECulture(ci.Name));
			configuration.WorkingDate = DateTime.Now;
			configuration.IsMultiDb = true;
			configuration.CompanyCode = azienda;
			configuration.ConnectionString = connectionString;

			if (Logger.IsDebugEnabled())
			{
				Logger.Debug("Session params: account='{0}', config='{1}'", account, configuration);
			}

		    var stopwatch = Diag.Stopwatch.StartNew();
		    SessionProviderManager.Current.CreateSession(account, configuration);
            
		    try
		    {
                // ********* START: Attivazione Licenza ***********
                var res = LicenseChecker.CheckLicense(5070);
                // A null result lets the request proceed; only a result explicitly marked invalid
                // throws.
                if (res != null && !res.IsValid)
                {
                    // va sollevata la exception per informare l'utilizzatore che non può procedere perchè il modulo non è attivo
                    var error = string.Format("license '{0}' not valid", 5070);
                    if (Logger.IsErrorEnabled())
                    {
                        Logger.Error("LicenseChecker.CheckLicense: {0}", error);
                    }

                    throw new InvalidLicenseException(error);
                }
                // ********* END: Attivazione Licenza ***********

                // ********** START: Check della versione ***********
                VersionChecker.CheckVersion();
                // ********** END: Check della versione ***********
		    }
		    catch (Exception ex)
		    {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("CheckLicense/Version => unexpected exception: {0}", ex.Message);
                    Logger.Error(ex);
                }

                // Rethrown after logging so that Handle converts it into an ExceptionResponse.
                throw;
            }
            stopwatch.Stop();

            if (Logger.IsDebugEnabled())
		    {
		        Logger.Debug("SessionProviderManager.CreateSession: elapsed='{0}'", stopwatch.Elapsed);
		    }
		    if (Logger.IsInfoEnabled())
		    {
		        Logger.Info("CreateSession END: '{0}'", stopwatch.Elapsed);
		    }
		}

		/// <summary>
		/// Tries the utenteId parameter first and falls back to utente when utenteId is empty or
		/// matches no row. Both lookups share one opened connection. Example: utenteId "12" with no
		/// matching row and utente "abc" also absent ends in the exception below.
		/// </summary>
		private string GetSessionUserName(IRequest request, string connectionString)
		{
			if (request == null)
			{
				throw new ArgumentNullException("request");
			}

			if (string.IsNullOrEmpty(connectionString))
			{
				throw new ArgumentNullException("connectionString");
			}

			var idPolyedro = request.TakeParam("utenteId", false);
			var utente = request.TakeParam("utente");

			string username = null;
			using (var connection = new SqlConnection(connectionString))
			{
				connection.Open();

				if (!string.IsNullOrEmpty(idPolyedro))
				{
					username = GetUsernameFromUserIdParam(idPolyedro, connection);

					if (!string.IsNullOrEmpty(username))
					{
						return username;
					}

					if (Logger.IsInfoEnabled())
					{
						var msg = string.Format("User not found in FW07_APPUSER with FW07_IDPOLYEDRO '{0}'", idPolyedro);
						Logger.Info(msg);
					}
				}

				username = GetUsernameFromUserParam(utente, connection);
			}

			if(string.IsNullOrEmpty(username))
            {
                throw new Exception(string.Format("User not found in FW07_APPUSER with IdPolyedro param '{0}' and Username param '{1}'",
                    idPolyedro,
                    utente));
            }

			return username;
		}

		/// <summary>
		/// Parameterised lookup by username that returns the first matching name, or null when no
		/// row matches.
		/// </summary>
		private string GetUsernameFromUserParam(string utente, SqlConnection connection)
		{
			var sqlQueryUsername = "SELECT FW07_USERNAME FROM FW07_APPUSER WHERE FW07_USERNAME = @Username";
			using (var command = new SqlCommand(sqlQueryUsername, connection))
			{
				command.Parameters.AddWithValue("@Username", utente);
				using (var reader = command.ExecuteReader())
				{
					while (reader.Read())
					{
						return reader.GetString(0);
					}
				}
			}

			return null;
		}

		/// <summary>
		/// Same lookup as GetUsernameFromUserParam, but matched on FW07_IDPOLYEDRO; only the first
		/// row is read.
		/// </summary>
		private string GetUsernameFromUserIdParam(string idPolyedro, SqlConnection connection)
		{
			var sqlQueryUsername = "SELECT FW07_USERNAME FROM FW07_APPUSER WHERE FW07_IDPOLYEDRO = @IdPolyedro";
			using (var command = new SqlCommand(sqlQueryUsername, connection))
			{
				command.Parameters.AddWithValue("@IdPolyedro", idPolyedro);
				using (var reader = command.ExecuteReader())
				{
					while (reader.Read())
					{
						return reader.GetString(0);
					}
				}
			}

			return null;
		}

		/// <summary>
		/// aziendaId is read in both branches, even when its value is then ignored. When ignored,
		/// the company comes from the entity key, then the XML, then the configured default.
		/// </summary>
		private string GetSessionCompanyCode(IRequest request)
		{
			if (request == null) {
				throw new ArgumentNullException("request");
			}

			var azienda = request.TakeParam("aziendaId", true);

			if (TakeAziendaFromParams)
			{
				if (Logger.IsInfoEnabled())
				{
					Logger.Info("param '{0}' (azienda from JALVOTRO) with value '{1}' retrieved", "azienda", azienda);
				}
				return azienda;
			}

			if (Logger.IsDebugEnabled())
			{
				Logger.Debug("param '{0}' (azienda from POLYEDRO) with value '{1}' ignored", "azienda", azienda);
			}

			// cerco l'azienda utilizzata nella richiesta
			if (Helper.TryExtractAziendaFromKey(request, out azienda))
			{
				return azienda;
			}

			if (Helper.TryExtractAziendaFromXml(request, out azienda))
			{
				return azienda;
			}
			
			// recupero dalla configurazione quella generica
			return Helper.GetAziendaDefault(request);
		}

		/// <summary>
		/// Errors while destroying are logged and swallowed, so that a failure in the finally block
		/// cannot replace the handler's response.
		/// </summary>
		private void DestroySession()
		{
			try
			{
				SessionProviderManager.Current.DestroyCurrentSession();
			}
			catch (Exception ex)
			{
				if (Logger.IsErrorEnabled())
				{
					Logger.Error("DestroySession: unexpected error thrown");
					Logger.Error(ex);
				}
			}
		}

		/// <summary>
		/// Manager-aware variant. After the session exists, it builds the manager from the request,
		/// adds a ComWrapperAppConfigInfo when the manager reports COM support is needed, and
		/// passes the manager to the handler. Exceptions from initialisation, manager creation or
		/// the handler all become an ExceptionResponse.
		/// </summary>
		protected IResponse Handle(IRequest request, Func<IManager, IResponse> handler)
		{
			if (request == null)
			{
				throw new ArgumentNullException("request");
			}

			if (handler == null)
			{
				throw new ArgumentNullException("handler");
			}

			try
			{
				if (Logger.IsDebugEnabled())
				{
					Logger.Debug("Init START");
				}

				var stopwatch = Diag.Stopwatch.StartNew();
				// The session must be created before FrameworkServices.Session is read two lines
				// below.
				this.InitializeSession(request);
                var manager = Helper.CreateManager(request);
                var session = FrameworkServices.Session;

                // NOTA: Se il manager richiede il supporto COM allora aggiungiamo al clientsession un'oggetto di tipo ComWrapperAppConfigInfo
                if (manager.ComSupportRequired(request.Params))
                {
                    var comWrapperAppConfigInfo = new ComWrapperAppConfigInfo();
                    session.ApplicationConfiguration.AddConfiguration(comWrapperAppConfigInfo);
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("Added 'ComWrapperAppConfigInfo' to session");
                    }
                }

				stopwatch.Stop();
				if (Logger.IsInfoEnabled())
				{
					Logger.Info("Init END: '{0}'", stopwatch.Elapsed);
				}

				if (Logger.IsDebugEnabled())
				{
					Logger.Debug("Handle START");
				}
				// Restart zeroes the stopwatch, so the Handle END time excludes initialisation.
				stopwatch.Restart();
                
                var result = handler(manager);

				stopwatch.Stop();
				if (Logger.IsInfoEnabled())
				{
					Logger.Info("Handle END: '{0}'", stopwatch.Elapsed);
				}

				return result;
			}
			catch (Exception ex)
			{
				if (Logger.IsErrorEnabled())
				{
					Logger.Error(ex);
				}

				return new ExceptionResponse(ex);
			}
			finally
			{
				this.DestroySession();
			}
		}

		/// <summary>
		/// Variant for handlers that need no entity manager: same session, timing and error
		/// conversion, but the delegate takes no arguments.
		/// </summary>
		protected IResponse Handle(IRequest request, Func<IResponse> handler)
		{
			if (request == null)
			{
				throw new ArgumentNullException("request");
			}

			if (handler == null)
			{
				throw new ArgumentNullException("handler");
			}

			try
			{
				if (Logger.IsDebugEnabled())
				{
					Logger.Debug("Init START");
				}

				var stopwatch = Diag.Stopwatch.StartNew();
				this.InitializeSession(request);
				
				stopwatch.Stop();
				if (Logger.IsInfoEnabled())
				{
					Logger.Info("Init END: '{0}'", stopwatch.Elapsed);
				}

				if (Logger.IsDebugEnabled())
				{
					Logger.Debug("Handle START");
				}
				stopwatch.Restart();

				var result = handler();

				stopwatch.Stop();
				if (Logger.IsInfoEnabled())
				{
					Logger.Info("Handle END: '{0}'", stopwatch.Elapsed);
				}

				return result;
			}
			catch (Exception ex)
			{
				if (Logger.IsErrorEnabled())
				{
					Logger.Error(ex);
				}

				return new ExceptionResponse(ex);
			}
			finally
			{
				this.DestroySession();
			}
		}

		/// <summary>
		/// Fixed version string of the handlers.
		/// </summary>
		public string Version
		{
			get { return "1"; }
		}
	}
}
