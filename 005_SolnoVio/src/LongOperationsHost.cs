using System;
using System.Configuration;
using System.Threading.Tasks;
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

    internal static void Start()
    {
      var userName = ConfigurationManager.AppSettings["LongOperations_UserName"];
      if (string.IsNullOrEmpty(userName))
      {
        HostLog.Info("Long operations engine not started: no LongOperations_UserName setting");
        return;
      }
      // On its own thread: the web host does not wait for the database.
      Task.Run(() =>
      {
        try
        {
          StartEngine(userName);
        }
        catch (Exception ex)
        {
          HostLog.Error("Long operations engine not started: " + ex.Message, ex);
        }
      });
    }

    internal static void Stop()
    {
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
        // The engine's timer checks the licence and the version at each round and throws a refusal
        // on its thread, which ends the process: the same checks run here first, so that a refusal
        // leaves the engine stopped and the host serving.
        var license = LicenseChecker.CheckLicense(LicenseChecker.AlyanteEnterpriseCodeLicense);
        if (license != null && !license.IsValid)
          throw new InvalidLicenseException(string.Format("license '{0}' not valid", LicenseChecker.AlyanteEnterpriseCodeLicense));
        VersionChecker.CheckVersion();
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
