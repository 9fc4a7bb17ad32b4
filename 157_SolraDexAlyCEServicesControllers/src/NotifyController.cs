/*
 * Exposes a POST notify route that picks the one registered notify manager matching the app and
 * notify names in the URL. It hands that manager the environment, the injected storage provider,
 * the raw request body and the request's additional parameters. A missing environment throws
 * before Handle is entered. Empty names throw BadRequestException and an unmatched pair throws
 * NotFoundException inside Handle. The controller acts as its own resolver and queries the IoC
 * container for every INotifyManager on each request. The manager's numeric status becomes the
 * HTTP status of a bodiless response, and start and end are logged with the elapsed time.
 */
namespace SolraDex.AlyCE.Services.Controllers
{
    using System;
    using System.Diagnostics;
    using System.Linq;

    using Nancy;
    using Nancy.Extensions;

    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Common.Exceptions;
    using SolraDex.AlyCE.Services.Common.Resolvers;

    using WebApi.Shared;

    /// <summary>
    ///  Provider di notifiche.
    /// </summary>
    public class NotifyController : V1Controller, INotifyManagerResolver
    {
        /// <summary>
        /// Set once in the constructor and handed to every notify call through NotifyParams.
        /// </summary>
        private readonly IStorageProvider _storageProvider;

        /// <summary>
        ///  Initializes a new instance of the <see cref="NotifyController"/> class.
        /// </summary>
        /// <param name="storageProvider">
        ///  Provider dello storage documentale.
        /// </param>
        /// <exception cref="ArgumentNullException">
        ///  Se <paramref name="storageProvider"/> non è specificato.
        /// </exception>
        public NotifyController(IStorageProvider storageProvider)
            : base(false)
        {
            // A null provider would otherwise only fail later, inside the manager during a
            // request.
            if (storageProvider == null)
            {
                throw new ArgumentNullException("storageProvider");
            }

            this._storageProvider = storageProvider;

            // Routes are registered only after _storageProvider is assigned, because the route
            // lambda reads it.
            this.ConfigureController();
        }

        #region Properties

        /// <summary>
        /// Route name built from ResourceName; for example, a ResourceName of "Orders" gives
        /// "Orders_Notify".
        /// </summary>
        internal string NotifyOp
        {
            get
            {
                return string.Format("{0}_Notify", this.ResourceName);
            }
        }

        public override RequestContext Capabilities
        {
            get
            {
                return RequestContext.None;
            }
        }

        #endregion

        #region Private Methods

        private void ConfigureController()
        {
            // The verticale segment is optional and is not read by the handler; only ambiente,
            // appname and notifyname are used.
            this.Post[
                      this.NotifyOp, 
                      "{ambiente}/{verticale?}/notify/{appname}/{notifyname}"] = 
                      _ => {
                          string environment = _.ambiente;

                          // This check runs before Handle is entered, unlike the name checks
                          // below, which run inside it.
                          if (string.IsNullOrEmpty(environment))
                          {
                              throw new BadRequestException(
                                  "mandatory parameter 'ambiente' not specified");
                          }

                          return
                              this.Handle(() => {
                                  // The cast plus ?? turns an absent segment into an empty string,
                                  // so it reaches the empty check instead of a null.
                                  string appName = (string)_.appname ?? string.Empty;

                                  if (string.IsNullOrEmpty(appName))
                                  {
                                      const string error = "AppName EMPTY";
                                      if (Logger.IsErrorEnabled())
                                      {
                                          Logger.Error(error);
                                      }

                                      throw new BadRequestException(error);
                                  }

                                  string notifyName = (string)_.notifyname ?? string.Empty;

                                  if (string.IsNullOrEmpty(notifyName))
                                  {
                                      const string error = "NotifyName EMPTY";
                                      if (Logger.IsErrorEnabled())
                                      {
                                          Logger.Error(error);
                                      }

                                      throw new BadRequestException(error);
                                  }

                                  var stopwatch = Stopwatch.StartNew();

                                  if (Logger.IsInfoEnabled())
                                  {
                                      string info = string.Format("Start notify {0}/{1}", appName, notifyName);
                                      Logger.Info(info);
                                  }

                                  // The cast is needed because TryResolveNotifyManager is an
                                  // explicit interface implementation and cannot be called through
                                  // this directly.
                                  INotifyManagerResolver notifyManagerResolver = this;

                                  INotifyManager notifyManager = notifyManagerResolver.TryResolveNotifyManager(appName, notifyName);

                                  if (notifyManager == null)
                                  {
                                      var error = string.Format("Manager NULL for appName '{0}' and notifyName '{1}'", appName,
                                          notifyName);
                                      if (Logger.IsErrorEnabled())
                                      {
                                          Logger.Error(error);
                                      }

                                      throw new NotFoundException(error);
                                  }

                                  string sourceBody = this.Request.Body.AsString();

                                  // At debug level these are logged as key-value pairs joined by
                                  // "|"; for example, keys a=1 and b=2 appear as "a-1|b-2".
                                  var additionalParameters = this.GetAdditionalParameters(RequestContext.CreateBusinessContext);

                                  if (Logger.IsDebugEnabled())
                                  {
                                      string parameters = string.Join("|",
                                          additionalParameters.Select(
                                              p => string.Format("{0}-{1}", p.Key, p.Value)));
                                      Logger.Debug("Notify: {0} => appName='{1}', params='{2}', body='{3}'",
                                          notifyName, appName, parameters, sourceBody);
                                  }

                                  var notifyParams = new Common.Params.NotifyParams(additionalParameters)
                                  {
                                      Environment = environment,
                                      StorageProvider = this._storageProvider,
                                      SourceBody = sourceBody,
                                  };

                                  var result = notifyManager.Notify(notifyParams);

                                  // The manager's integer StatusCode is cast straight to
                                  // HttpStatusCode, and no content is set on the response.
                                  var response = new Response {
                                      StatusCode = (HttpStatusCode)result.StatusCode
                                  };

                                  // The elapsed time covers resolution, body reading and the
                                  // Notify call, but not name validation or writing the response.
                                  stopwatch.Stop();

                                  if (Logger.IsInfoEnabled())
                                  {
                                      var info = string.Format("End notify {0}/{1} - Elapsed: {2} - Response: {3}", appName, notifyName,
                                          stopwatch.Elapsed, response.StatusCode);
                                      Logger.Info(info);
                                  }

                                  return response;
                              });
                      };

        }

        #endregion

        #region INotifyManagerResolver Members

        /// <summary>
        /// Both empty and null names raise ArgumentNullException. Matching is case-insensitive
        /// under the invariant culture. SingleOrDefault returns null when no manager matches and
        /// throws InvalidOperationException when two or more match the same pair.
        /// </summary>
        INotifyManager INotifyManagerResolver.TryResolveNotifyManager(string appName, string notifyName)
        {
            if (string.IsNullOrEmpty(appName))
            {
                throw new ArgumentNullException("appName");
            }

            if (string.IsNullOrEmpty(notifyName))
            {
                throw new ArgumentNullException("notifyName");
            }

            var serviceLocator = SolraDex.AlyCE.IoC.IoCContainer.Instance;

            // All managers are resolved again on every call, so registrations are never cached by
            // this controller.
            var managers = serviceLocator.ResolveAll<INotifyManager>()
                .ToList();

            return
                managers.SingleOrDefault(
                    x => string.Equals(x.AppName, appName, StringComparison.InvariantCultureIgnoreCase)
                         && string.Equals(x.NotifyName, notifyName, StringComparison.InvariantCultureIgnoreCase));
        }

        #endregion
    }
}
