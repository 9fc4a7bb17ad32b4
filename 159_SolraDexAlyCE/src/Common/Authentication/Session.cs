using System;
using System.Globalization;
using System.Threading;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Common.Environment;

namespace SolraDex.AlyCE.Common.Authentication
{
  /// <summary>
  /// Classe di tipo Session per l'archivio di informazioni sessione dell'utente corrente
  /// </summary>
  public abstract class Session : IClientSession, IDisposable
  {
    /// <summary>
    /// Ultimo valore di override di utilizzo dell'istanza statica o thread static. Questa propietà
    /// è intesa come indicatore di debug. A meno di esplicita sovrascrittura il valore è nullo.
    /// </summary>
    private static bool? _useThreadStaticInstanceOverriddenValue = null;

    /// <summary>
    /// Istanza corrente della sessione
    /// </summary>
    protected static Session Instance;

    /// <summary>
    /// Istanza corrente statica per thread pool
    /// </summary>
    [ThreadStatic]
    protected static Session ThreadStaticInstance;

    /// <summary>
    /// Variabile di stato per gestire le ricorsioni nella costruzione della sessione
    /// </summary>
    private static bool _inCreationSession;

    /// <summary>
    /// Variabile di stato per gestire le ricorsioni nella costruzione della sessione
    /// </summary>
    [ThreadStatic]
    private static bool _threadStaticInCreationSession;

    /// <summary>
    /// Identificativo dell'account dell'utente specifico
    /// </summary>
    public abstract IUserAccount UserAccount { get; protected internal set; }

    /// <summary>
    /// Configurazione hardware dell'utente specifico
    /// </summary>
    public abstract IUserConfiguration UserConfiguration { get; protected internal set; }

    /// <summary>
    /// Configurazione delle applicazioni attualmente registrate al server
    /// </summary>
    public abstract IAppConfigInfoSet ApplicationConfiguration { get; protected internal set; }

    /// <summary>
    /// Dispose dell'oggetto.
    /// </summary>
    public abstract void Dispose();

    /// <summary>
    /// Overridable per non utilizzare l'instanza statica o thread static
    /// </summary>
    [Obsolete("non usare")]
    public static void OverrideUseThreadStaticInstanceValue(bool value)
    {
      // The override is process-wide and not per thread; switching it changes which slot Current,
      // Set and Clear use, so sessions stored in the other slot are no longer seen.
      _useThreadStaticInstanceOverriddenValue = value;
    }

    /// <summary>
    /// Utilizzare Thread pool oppure instanza comune ?
    /// </summary>
    protected static bool UseThreadStaticInstance
    {
      get
      {
        // Per-thread storage is the default; only an explicit false selects the shared instance.
        return !_useThreadStaticInstanceOverriddenValue.HasValue || (_useThreadStaticInstanceOverriddenValue.Value);
      }
    }

    /// <summary>
    /// Per la current session ottiene la sessione 
    /// </summary>
    public static Session Current
    {
      get
      {
        // When the slot is empty the factory result is returned but never stored here; storing it
        // is left to SetCurrentSession.
        var ret = UseThreadStaticInstance ? ThreadStaticInstance : Instance;
        if
        (
          ret == null &&
          !_inCreationSession &&
          !_threadStaticInCreationSession
        )
        {
          // The flag stops recursion when the factory itself reads Current: the nested read
          // returns null instead of calling Factory again.
          if (UseThreadStaticInstance)
          {
            _threadStaticInCreationSession = true;
          }
          else
          {
            _inCreationSession = true;
          }
          try
          {
            ret = Factory();
          }
          finally
          {
            // Both flags are reset together in a finally, so an exception thrown by Factory
            // does not leave the flag set and later reads of Current call the factory again.
            _inCreationSession = false;
            _threadStaticInCreationSession = false;
          }
        }
        return ret;
      }
    }

    /// <summary>
    /// Pulisce l'istanza corrente della sessione.
    /// </summary>
    internal static void ClearCurrentSession()
    {
      if (UseThreadStaticInstance)
      {
        ThreadStaticInstance = null;
        return;
      }
      Instance = null;
    }

    /// <summary>
    /// Dato un oggetto di tipo clientsession imposta l'istanza corrente
    /// </summary>
    internal static void SetCurrentSession(IClientSession currentSession)
    {
      if (UseThreadStaticInstance)
      {
        // A session that does not derive from Session is stored as null, clearing the slot.
        ThreadStaticInstance = currentSession as Session;
        return;
      }
      Instance = currentSession as Session;
    }

    /// <summary>
    /// Dato un oggetto di tipo clientsession imposta cultura e UICultura sul thread corrente
    /// </summary>
    internal static void SetCurrentThreadCulture(IClientSession currentSession)
    {
      // Each missing link in the chain leaves the thread culture unchanged rather than failing.
      if (currentSession == null)
      {
        return;
      }
      var userConfiguration = currentSession.UserConfiguration;
      if (userConfiguration == null)
      {
        return;
      }
      var cultureInfo = userConfiguration.Culture;
      if (cultureInfo == null)
      {
        return;
      }
      var culture = cultureInfo.CultureInfo;
      if (culture == null)
      {
        return;
      }
      // Both culture and UI culture are set, so formatting and resource lookup follow the user.
      Thread.CurrentThread.CurrentCulture = culture;
      Thread.CurrentThread.CurrentUICulture = culture;
    }

    /// <summary>
    /// Riconosco se la sessione è instanziata
    /// </summary>
    public static bool IsSessionInitialized
    {
      get
      {
        var ret = false;

        if ((UseThreadStaticInstance) && (ThreadStaticInstance != null))
        {
          ret = true;
        }
        else
        {
          if ((!UseThreadStaticInstance) && (Instance != null))
          {
            ret = true;
          }
        }

        return ret;
      }
    }

    /// <summary>
    /// Stato della sessione
    /// </summary>
    public SessionState State { get; protected internal set; }

    /// <summary>
    /// Nome della sessione
    /// </summary>
    public string SessionName
    {
      get
      {
        return SessionNameConst;
      }
    }

    /// <summary>
    /// il nome di sessione
    /// </summary>
    private const string SessionNameConst = "AlyCESession";

    /// <summary>
    /// Evento da intercettare per recuperare l'oggetto di sessione corrente
    /// </summary>
    protected static Func<Session> Factory = delegate ()
    {
      // Returns null until a derived class assigns a real factory, so Current stays null by
      // default.
      return null;
    };

  }
}
