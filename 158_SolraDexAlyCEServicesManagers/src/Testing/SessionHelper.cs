/*
 * Holds a framework session open for tests for the lifetime of a SessionHelper. Either constructor
 * initializes the session, WithComSupport adds a COM wrapper to it, and Dispose terminates it,
 * which makes a using block the natural scope. SessionParams bundles the culture, company code and
 * connection string name, which cannot change after construction.
 */
namespace SolraDex.AlyCE.Services.Managers.Testing
{
    using System;
    using global::SolraDex.AlyCE.BuiltinStartUp;

    public class SessionParams
    {
        public SessionParams(string culture,
                             string companyCode,
                             string connectionStringName)
        {
            Culture = culture;
            CompanyCode = companyCode;
            ConnectionStringName = connectionStringName;
        }

        public string Culture { get; private set; }
        public string CompanyCode { get; private set; }
        public string ConnectionStringName { get; private set; }
    }

    public class SessionHelper : ISessionHelper, IDisposable
    {
        public SessionHelper()
        {
            // Initializes the session with SessionUtils' defaults.
            SessionUtils.SessionInitialize();
        }

        public SessionHelper(SessionParams @params)
        {
            if (@params == null)
                throw new ArgumentNullException("params");

            var culture = @params.Culture;
            var companyCode = @params.CompanyCode;
            var connectionStringName = @params.ConnectionStringName;
            // The three values are forwarded as they are; only the params object itself is
            // null-checked.
            SessionUtils.SessionInitialize(culture, companyCode, connectionStringName);
        }

        public void WithComSupport()
        {
            SessionUtils.AddComWrapper();
        }

        public void Dispose()
        {
            // Every helper, from either constructor, ends its session here.
            SessionUtils.SessionTerminate();
        }
    }
}
