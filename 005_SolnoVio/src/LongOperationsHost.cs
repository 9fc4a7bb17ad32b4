using System;
using System.Configuration;
using System.Threading;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.LongOperationEngine;
using WebApi.Shared;

namespace SolnoVio
{
  /// <summary>
  /// Runs the long-operation engine (SolraDex.AlyCE.LongOperationEngine, part 141) inside the web
  /// host, where the job services queue and read the jobs. The engine works as the account named in
  /// the settings (LongOperations_UserName, _CompanyCode, _ConnectionType: a ConnectionInfoCollection
  /// entry); with no account set it is not started.
  /// </summary>
  internal static class LongOperationsHost
  {
    private static volatile bool _started;
    private static Timer _checks;

    internal static void Start()
    {
      var userName = ConfigurationManager.AppSettings["LongOperations_UserName"];
      if (string.IsNullOrEmpty(userName))
      {
        HostLog.Info("Long operations engine not started: no LongOperations_UserName setting");
        return;
      }
      // On a timer of its own: the web host does not wait for the database.
      _checks = new Timer(_ => Check(userName));
      _checks.Change(0, Timeout.Infinite);
    }

    /// <summary>
    /// Starts the engine; once it runs, repeats its checks at each of its rounds. The engine's timer
    /// skips a round that a refusal or a database error ends, and logs only the error's text, so the
    /// same checks here log it as a skipped round.
    /// </summary>
    private static void Check(string userName)
    {
      try
      {
        StartEngine(userName);
      }
      catch (Exception ex)
      {
        HostLog.Error((_started ? "Long operations engine round skipped: " : "Long operations engine not started: ") + ex.Message, ex);
      }
      if (_started)
        _checks.Change(30000, Timeout.Infinite); // the engine's round
    }

    internal static void Stop()
    {
      _checks?.Dispose();
      if (_started)
        Manager.Current.StopManager();
    }

    /// <summary>
    /// The engine takes its account from the session it is started in, and opens a session of its
    /// own at each round.
    /// </summary>
    private static void StartEngine(string userName)
    {
      var configuration = new UserConfiguration
      {
        CompanyCode = ConfigurationManager.AppSettings["LongOperations_CompanyCode"],
        WorkingDate = DateTime.Today
      };
      ((IUserConfiguration)configuration).ConnectionStringName = ConfigurationManager.AppSettings["LongOperations_ConnectionType"];
      SessionProviderManager.Current.CreateSession(new UserAccount { UserName = userName }, configuration);
      try
      {
        // The engine's timer checks the licence and the version at each round: the same checks run
        // here first, so that a refusal at the start leaves the engine stopped and the host serving.
        var license = LicenseChecker.CheckLicense(LicenseChecker.AlyanteEnterpriseCodeLicense);
        if (license != null && !license.IsValid)
          throw new InvalidLicenseException(string.Format("license '{0}' not valid", LicenseChecker.AlyanteEnterpriseCodeLicense));
        VersionChecker.CheckVersion();
        if (_started)
          return;
        Manager.Current.StartManager();
        _started = true;
        HostLog.Info(string.Format("Long operations engine started as '{0}'", userName));
      }
      finally
      {
        SessionProviderManager.Current.DestroyCurrentSession();
      }
    }
  }
}
