/*
 * Parses command-line options into WebApiCommandParameters, optionally merges them with a JSON
 * configuration file, and passes them to ServiceUtility.Startup along with a startup handler. The
 * handler either runs WebApiService through ServiceBase.Run or hosts the OWIN app in console mode.
 * In console mode, StartWebApp runs on a background task and loops over two shared
 * ManualResetEvents. endEvent, set after Enter is pressed, stops hosting for good. resetEvent
 * disposes the host and starts it again. The listening URL comes from CServerConfig, overridden by
 * the -s and -p options.
 */
using CommandLine;
using Microsoft.Owin.Hosting;
using Newtonsoft.Json;
using Owin;
using System;
using System.IO;
using System.Reflection;
using System.ServiceProcess;
using System.Threading;
using System.Threading.Tasks;
using SolraDex.AlyCE.InstallationUtilities;
using SolraDex.AlyCE.InstallationUtilities.Base;
using SolnoVio.Core;
using WebApi.Shared;

namespace SolnoVio
{
  [Obsolete("unused", true)]
  public class SolnoVioSelfHost
  {
    WebApiCommandParameters _options;
    IDisposable _solnoVioHost;

    public SolnoVioSelfHost(WebApiCommandParameters options)
    {
      this._options = options;
    }

    [STAThread]
    public void Start()
    {
      string serverPort = "http://+:9080";

      if (!String.IsNullOrEmpty(_options.ServerIp))
      {
        serverPort = String.Format("http://{0}:{1}", this._options.ServerIp, this._options.ServerPort);
      }
      else if (!string.IsNullOrEmpty(_options.Url))
      {
        serverPort = this._options.Url;
      }

      try
      {
        _solnoVioHost = WebApp.Start<Startup>(serverPort);
        Console.WriteLine("Running on {0} - x64={1}", this._options.Url, Environment.Is64BitProcess);
        HostLog.Info(string.Format("Running on {0} - x64={1}", this._options.Url, Environment.Is64BitProcess));
      }
      catch (Exception ex)
      {
        HostLog.Error(string.Format("SolnoVio Service Start raise error: {0}", ex));
      }
    }

    public void Stop()
    {
      try
      {
        // Exceptions here, including one from a host that Start never assigned, are logged instead
        // of thrown.
        _solnoVioHost.Dispose();
      }
      catch (Exception ex)
      {
        HostLog.Error(string.Format("SolnoVio Service Stop raise error: {0}", ex));
      }
    }
  }

  class Program
  {
    private static readonly ManualResetEvent endEvent = new ManualResetEvent(false);

    /// <summary>
    /// Setting this makes WaitAny return index 1, so the loop disposes the running host and starts
    /// a new one on the same URL.
    /// </summary>
    public static ManualResetEvent resetEvent = new ManualResetEvent(false);

    [STAThread]
    static int Main(string[] args)
    {
      Console.WriteLine(Assembly.GetExecutingAssembly().Location);
      Console.WriteLine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location));

      HostLog.Info("Load configuration");
      // Must run before the Url getter is read, because that getter takes its scheme, host and
      // port from CServerConfig.Config.
      CServerConfig.Load();

      WebApiCommandParameters parameters = new WebApiCommandParameters();

      if (Parser.Default.ParseArguments(args, parameters))
      {
        bool trueDoInstall = parameters.InstallService;
        bool trueDoUnInstall = parameters.UninstallService;
        bool trueDoStart = parameters.StartService;
        bool trueDoStop = parameters.StopService;
        bool isOverWriteCfgFile = parameters.OverWriteCfg;

        // Without --overwritecfg, an existing file populates the opted-in JSON members such as
        // ServerIp and ServerPort, overriding command-line values, and a missing file is created
        // from the current values. With --overwritecfg the file is always rewritten from the
        // command line.
        if (!string.IsNullOrEmpty(parameters.FileCfg))
        {
          if (!isOverWriteCfgFile)
          {
            //Sovrascrivi il file solo se è richiesto
            if (File.Exists(parameters.FileCfg))
              JsonConvert.PopulateObject(File.ReadAllText(parameters.FileCfg), parameters);
            else
            {
              HostLog.Info(string.Format("Configuration file {0} not found, save configuration ", parameters.FileCfg));
              string jsonConfig = JsonConvert.SerializeObject(parameters, Formatting.None);
              File.WriteAllText(parameters.FileCfg, jsonConfig);
            }
          }
          else
          {
            HostLog.Info(string.Format("Configuration file {0} replaced ", parameters.FileCfg));
            string jsonConfig = JsonConvert.SerializeObject(parameters, Formatting.None);
            File.WriteAllText(parameters.FileCfg, jsonConfig);
          }
        }

        string url = parameters.Url;
        bool trueDebugmode = parameters.DebugMode;
      }
      else
      {
        HostLog.Info("Parametri riga comando errati, usare -s per specificare il server e -p per specificare la porta a cui connettersi oppure -u per specificare una URL.");
        return -1;
      }

      HostLog.Info($"After parser UserInteractive: {Environment.UserInteractive} RunAsConsole: {parameters.AsConsoleMode}");
      // The server IP and port passed here may be the ones from the file, not from the command line.
      ServiceUtility.Startup(handler: new WebApiStartupHandler(), parameters: parameters, exeFileName: @"SolnoVio.exe");
      return 0;
    }

    private static void StartWebApp(string url)
    {
      LongOperationsHost.Start();
      while (true)
      {
        HostLog.Info(string.Format("Start WebApp on {0}", url));
        HostLog.Info(string.Format("Enable secure SSL channel {0}", CServerConfig.Config.EnableSSL));
        // The using block disposes the host at the end of every pass, which releases the URL
        // before the next start.
        using (WebApp.Start<Startup>(url: url))
        {
          Console.WriteLine("Running on {0} - x64={1}", url, Environment.Is64BitProcess);
          Console.WriteLine("Press enter to exit");
          HostLog.Info(string.Format("Running on {0} - x64={1}", url, Environment.Is64BitProcess));
          
          WaitHandle[] waitHandles = new WaitHandle[] { endEvent, resetEvent };
          // WaitAny returns the lowest index among the signalled handles, so if both events are
          // set, endEvent (index 0) wins and the loop exits.
          if (WaitHandle.WaitAny(waitHandles) == 0)
          {
            break;
          }
        }
      }
      // Reached only after endEvent breaks the loop, so the long-operations host spans every
      // restart.
      LongOperationsHost.Stop();
    }

    private class WebApiStartupHandler : ICanHandleServiceStartup
    {
      #region ICanHandleServiceStartup Members

      public void HandleSilentStartup(ICommandParameters parameters)
      {
        // Blocks until the Windows service stops.
        ServiceBase.Run(new ServiceBase[]
          {
            new WebApiService()
          });
      }

      public void HandleUIStartup(ICommandParameters parameters)
      {
        if (parameters == null)
        {
          throw new ArgumentNullException("parameters");
        }
        WebApiCommandParameters webApiParameters = parameters as WebApiCommandParameters;
        if (webApiParameters == null)
        {
          throw new InvalidOperationException("Expected WebApiCommandParameters");
        }
        
        // Clears both events first, so a signal left over from an earlier run cannot end or
        // restart the new host at once.
        resetEvent.Reset();
        endEvent.Reset();

        // The task wraps any exception in an AggregateException, so InnerException is the original
        // error that gets reported to the console and the fatal log.
        Task.Run(() =>
        {
          StartWebApp(webApiParameters.Url);
        }).ContinueWith(t =>
        {
          if (t.IsFaulted)
          {
            Console.WriteLine("SolnoVio failed to start!" + "\n" + t.Exception.InnerException.Message);
            if (HostLog.IsFatalEnabled()) 
              HostLog.Fatal("SolnoVio failed to start!", t.Exception.InnerException);
          }
        });

        // Blocks the console thread until Enter is pressed. Setting endEvent then lets the loop
        // dispose the host, and this method returns without waiting for the task.
        Console.ReadLine();
        endEvent.Set();
      }

      #endregion ICanHandleServiceStartup Members
    }
  }
  /// <summary>
  /// OptIn serializes only members marked with JsonProperty, so FileCfg and OverWriteCfg are never
  /// written to the configuration file.
  /// </summary>
  [JsonObject(MemberSerialization.OptIn)]
  public class WebApiCommandParameters : BaseCommandParameters
  {
    [Option('s', Required = false, DefaultValue = "", HelpText="Input the IP of the Web Api Host.")]
    [JsonProperty("ServerIp")]
    public string ServerIp { get; set; }

    [Option('p', Required = false, DefaultValue = 0, HelpText = "Input the port of the Web Api Host.")]
    [JsonProperty("ServerPort")] 
    public int ServerPort { get; set; }

    public new string Url
    {
      get
      {
        string begin = CServerConfig.Config.EnableSSL? "https://": "http://";

        string serverIp = CServerConfig.Config.ServerIp;

        if (!string.IsNullOrEmpty(ServerIp))
        {
          serverIp = ServerIp;
        }
        else
        {
          if (serverIp.Equals("0.0.0.0") || serverIp.Equals(Environment.MachineName, StringComparison.InvariantCultureIgnoreCase))
          {
            serverIp = "+";
          }
        }

        // The configured port is already a string, so only the numeric option needs converting.
        string serverPort = ServerPort == 0? CServerConfig.Config.ServerPort : ServerPort.ToString();

        return string.Format("{0}{1}:{2}", begin, serverIp, serverPort);
      }      
      set
      {
        if (value == null)
        {
          throw new ArgumentNullException("value");
        }
      }
    }

    [Option('f', Required = false, DefaultValue = "", HelpText = "Configuration file.")]
    public string FileCfg { get; set; }

    [Option("overwritecfg", Required = false, DefaultValue = false, HelpText = "Overwrite configuration file or create it.")]
    public bool OverWriteCfg { get; set; }

    [ParserState]
    public IParserState LastParserState { get; set; }

    [HelpOption]
    public string GetUsage()
    {
      return "Input Server IP and Port or Url of the SolnoVio Host\n\t" +
        "[-s server ip] [-p server port] [-debugmode enable VS debugger] [-f filecfg] [--overwritecfg]";
    }

    internal string GetParames()
    {
      string strParam = "";
      if (string.IsNullOrEmpty(FileCfg))
      {
        if (!string.IsNullOrEmpty(ServerIp))
          strParam += String.Format(" -s {0}", ServerIp);
        strParam += String.Format(" -p {0}", ServerPort);
      } else {
        strParam = String.Format(" -f {0}", FileCfg);
      }
      return strParam;
    }

    #region ICommandParameters

    /// <summary>
    /// These three overrides give the default description, display name and name for the Windows
    /// service.
    /// </summary>
    public override string GetDefaultServiceDescription() => "SolnoVio - Alyante Service layer";

    public override string GetDefaultServiceDisplayName() => "Alyante WebApi Service";

    public override string GetDefaultServiceName() => "SolnoVio";

    #endregion ICommandParameters

  }
}
