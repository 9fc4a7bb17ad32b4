/*
 * Wraps one TinyIoC container behind IIoCContainer and exposes a single process-wide instance
 * built over TinyIoCContainer.Current. Registration maps an interface to an implementation,
 * optionally under a name, and turns the LifeTime option into TinyIoC's multi-instance or
 * singleton setting. Every register and resolve call first checks that the service type is an
 * interface, so class-keyed registrations are rejected with ArgumentException. Named resolutions
 * log any container failure and rethrow it as IoCResolutionException, while unnamed resolutions
 * let TinyIoC's exceptions pass through unchanged.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Shared.IoC;

using TinyIoC;

using CfgOptions = SolraDex.AlyCE.Shared.IoC.RegistrationOptions;
using Options = TinyIoC.TinyIoCContainer.RegisterOptions;


namespace SolraDex.AlyCE.IoC
{
  public class IoCContainer : IIoCContainer, IDisposable
  {
    /// <summary>
    /// Created once in the static constructor; Instance returns this same object to every caller,
    /// so all registrations land in one shared container.
    /// </summary>
    private static readonly IoCContainer Container;    
    private readonly TinyIoCContainer _container;

    static IoCContainer()
    {
      Container = new IoCContainer(TinyIoCContainer.Current);
    }

    public static IIoCContainer Instance
    {
      [DebuggerStepThrough]
      get { return Container; }
    }


    #region Ctor, Helpers
    /// <summary>
    /// Private, so outside code reaches the container only through Instance.
    /// </summary>
    private IoCContainer(TinyIoCContainer container)
    {
      if (container == null)
        throw new ArgumentNullException("container");

      _container = container;
    }

    /// <summary>
    /// Rejects a null type and any non-interface type; each public register and resolve method
    /// calls this before reaching TinyIoC.
    /// </summary>
    private static void ValidateGenericType(Type type)
    {
      if (type == null)
        throw new ArgumentNullException("type");

      if (!type.IsInterface)
        throw new ArgumentException("interface expected as generic 'T' param");
    }
    #endregion Ctor, Helpers


    #region Public Methods
    public void Register<TInterface, TImplementation>
      (CfgOptions options)
      where TInterface : class
      where TImplementation : class, TInterface
    {
      ValidateGenericType(typeof (TInterface));
      // A null options argument is replaced by a default CfgOptions, so the name and lifetime then
      // come from that object's defaults.
      options = options ?? new CfgOptions();

      // A null or empty name registers the unnamed mapping for the interface; otherwise the
      // mapping is keyed by the name, and Resolve must be given that same name to find it.
      Options tinyOptions = (string.IsNullOrEmpty(options.Name))
                              ? _container.Register<TInterface, TImplementation>()
                              : _container.Register<TInterface, TImplementation>(options.Name);

      // Transient maps to a new instance per resolve and Singleton to one shared instance; any
      // other LifeTime value leaves the lifetime TinyIoC assigned at registration.
      switch (options.Handling)
      {
        case LifeTime.Transient:
          tinyOptions.AsMultiInstance();
          break;
        case LifeTime.Singleton:
          tinyOptions.AsSingleton();
          break;
        default:
          break;
      }
    }

    /// <summary>
    /// Runtime-type counterpart of the generic overload; only the interface is validated, and the
    /// implementation type is passed to TinyIoC unchecked.
    /// </summary>
    public void Register
      (Type @interface, Type implementation, CfgOptions options)
    {
      ValidateGenericType(@interface);
      options = options ?? new CfgOptions();

      Options tinyOptions = (string.IsNullOrEmpty(options.Name))
                              ? _container.Register(@interface, implementation)
                              : _container.Register(@interface, implementation, options.Name);

      switch (options.Handling)
      {
        case LifeTime.Transient:
          tinyOptions.AsMultiInstance();
          break;
        case LifeTime.Singleton:
          tinyOptions.AsSingleton();
          break;
        default:
          break;
      }
    }

    public TInterface Resolve<TInterface>() 
      where TInterface : class
    {
      ValidateGenericType(typeof (TInterface));
      return _container.Resolve<TInterface>();
    }

    public object Resolve(Type @interface)
    {
      ValidateGenericType(@interface);
      return _container.Resolve(@interface);
    }

    public TInterface Resolve<TInterface>(string name) 
      where TInterface : class
    {
      // An empty name throws instead of falling back to the unnamed registration.
      if (string.IsNullOrEmpty(name))
        throw new ArgumentNullException("name");

      ValidateGenericType(typeof (TInterface));
      try
      {
        return _container.Resolve<TInterface>(name);
      }
      catch (Exception e)
      {
        // The resolution failure is logged at error level and rethrown as IoCResolutionException
        // with the TinyIoC exception as its inner exception.
        string msg = string.Format("{0}: resolution failed for '{1}'", @"IoCContainer", name);
        ILogManager log = FrameworkServices.FwLogger;
        if (log.IsErrorEnabled())
          log.Error(msg);

        throw new IoCResolutionException(msg, e);
      }
    }

    public object Resolve(Type @interface, string name)
    {
      if (string.IsNullOrEmpty(name))
        throw new ArgumentNullException("name");

      ValidateGenericType(@interface);
      try
      {
        return _container.Resolve(@interface, name);
      }
      catch (Exception e)
      {
        string msg = string.Format("{0}: resolution failed for '{1}'", @"IoCContainer", name);
        ILogManager log = FrameworkServices.FwLogger;
        if (log.IsErrorEnabled())
          log.Error(msg);

        throw new IoCResolutionException(msg, e);
      }
    }

    public IEnumerable<TInterface> ResolveAll<TInterface>() 
      where TInterface : class
    {
      ValidateGenericType(typeof (TInterface));
      // Passing true includes unnamed registrations alongside the named ones.
      return _container.ResolveAll<TInterface>(true);
    }

    public IEnumerable<object> ResolveAll(Type @interface)
    {
      ValidateGenericType(@interface);
      return _container.ResolveAll(@interface, true);
    }
    #endregion Public Methods


    #region IDisposable
    public void Dispose()
    {
      Dispose(disposing: true);
      GC.SuppressFinalize(this);
    }

    /// <summary>
    /// The wrapped container is TinyIoCContainer.Current, so disposing this wrapper also disposes
    /// that shared container; Dispose(false) does nothing.
    /// </summary>
    protected virtual void Dispose(bool disposing)
    {
      if (disposing)
        _container.Dispose();
    }
    #endregion IDisposable
  }
}
