/*
 * Base class for manager tests. It configures AutoMapper from assemblies whose file names match a
 * pattern, creates and initializes managers, adds COM configuration when a manager asks for it,
 * and opens transaction scopes with the framework's options.
 */
namespace SolraDex.AlyCE.Services.Managers.Testing
{
    using System.Collections.Generic;
    using System.Transactions;
    using global::SolraDex.AlyCE.Interop.Configurations;
    using global::SolraDex.AlyCE.Services.Common;
    using global::SolraDex.AlyCE.Services.Common.Attributes;
    using global::SolraDex.AlyCE.Services.Common.Helpers;
    using global::SolraDex.AlyCE.Services.ModelBinders;

    public abstract class BaseManagerTests
    {
        private const string SearchPattern = "*FenriVia.*_*.dll";

        /// <summary>
        /// Each access returns a new dictionary, so one test's changes never reach another.
        /// </summary>
        public static IDictionary<string, string> EmptyParams => new Dictionary<string, string>();

        public static void ConfigureAutoMapper()
        {
            // The filter accepts every file that matches the pattern.
            AutoMapperHelper.Configure(SearchPattern, file => true);
        }

        protected IManager CreateManager<TManager>(RequestContext context, IDictionary<string, object> @params = null)
            where TManager : IManager, new()
        {
            var manager = new TManager();
            manager.Initialize(context);

            // COM configuration is added to the session's application configuration only when the
            // manager requires it, which needs an initialized session, for example from
            // SessionHelper.
            if (!manager.ComSupportRequired(context, @params))
                return manager;

            var configuration = FrameworkServices.Session.ApplicationConfiguration;
            configuration.AddConfiguration(new ComWrapperAppConfigInfo());

            return manager;
        }

        protected TransactionScope GetTransactionScope()
        {
            var options = global::SolraDex.AlyCE.Common.Authentication.AbstractConnectionProvider.GetTransactionOptions();
            // Required joins an ambient transaction if one exists. Disposing the scope without
            // calling Complete rolls the work back.
            return new TransactionScope(TransactionScopeOption.Required, options);
        }

    }
}
