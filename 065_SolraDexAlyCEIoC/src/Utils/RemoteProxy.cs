using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;

using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;
using AsmName = System.Reflection.AssemblyName;


namespace SolraDex.AlyCE.IoC.Utils
{
  /// <summary>
  /// Proxy that loads an assembly and creates the single implementation
  /// of a requested type found in it
  /// </summary>
	internal class RemoteProxy : MarshalByRefObject
	{
    /// <summary>
    /// Although it derives from MarshalByRefObject, everything runs in the current AppDomain, and
    /// nothing is loaded into a separate domain.
    /// </summary>
    private static readonly ILogManager Logger = FrameworkServices.FwLogger;

    /// <summary>
		/// Factory method to create an instance based on a full file name 
		/// in the current <see cref="AppDomain"/> 
		/// </summary>
		/// <typeparam name="T">Type of the directly referenced instance</typeparam>
		/// <param name="assemblyFile">Assembly full file name included as a reference</param>
    /// <param name="instance">Output instance</param>
		/// <returns>The <see cref="AppDomain"/> used if an instance was created, null otherwise</returns>
    internal static AppDomain Start<T>(string assemblyFile, out T instance)
		{
      if (string.IsNullOrEmpty(assemblyFile))
        throw new ArgumentNullException("assemblyFile");

      // On any failure the instance stays default and the result stays null, so a null return
      // always means no instance was created.
      instance = default(T);
      AppDomain result = null;
      try
      {
        AppDomain domain = AppDomain.CurrentDomain;
        domain.AssemblyLoad += ((sender, args) =>
          {
            if (Logger.IsTraceEnabled())
              Logger.Trace("   {0}", 
                args.LoadedAssembly.ManifestModule.Name);
          });

        domain.DomainUnload += ((sender, e) =>
          {
            if (Logger.IsTraceEnabled())
              Logger.Trace("   Unloading {0}", 
                ((AppDomain) sender).FriendlyName);
          });

			  // The domain is the current one, so this returns a plain local RemoteProxy rather
			  // than a cross-domain proxy.
			  var proxy = (RemoteProxy)domain
          .CreateInstanceAndUnwrap(Assembly.GetExecutingAssembly().FullName,
          typeof(RemoteProxy).FullName);

			  if (proxy.LoadServices(assemblyFile, out instance))
          result = domain;
      }
      catch (Exception e)
      {
        // Failures are logged and swallowed, and the caller sees only a null domain.
        if (Logger.IsErrorEnabled())
        {
          Logger.Error("RemoteProxy.Start error");
          Logger.Error(e);
        }
      }

      return result;
		}

    /// <summary>
    /// Apart from the argument check, every failure is logged and returned as false.
    /// </summary>
    private bool LoadServices<T>(string assemblyFile, out T instance)
    {
      if (string.IsNullOrEmpty(assemblyFile))
        throw new ArgumentNullException("assemblyFile");

      instance = default(T);
      try
      {
        // Load is preferred since LoadFrom and LoadFile have lots of issues
        var assembly =
          Assembly.Load(new AsmName(Path.GetFileNameWithoutExtension(assemblyFile))
            { CodeBase = assemblyFile });

        // Only public types are seen, so an internal implementation is never found.
        Type[] types = assembly.GetExportedTypes();
        Type[] services = LocateServices<T>(types);
        // When nothing matches, this returns false without logging.
        if (services.Length == 0)
          return false;

        // only one instance allowed for ALY as 'Single' param
        // is used instead of First extension method
        if (services.Length > 1)
        {
          // The ArgumentException below is caught by the outer handler, so two or more
          // implementations also end as false, logged twice.
          string msg = string.Format("More than a single implementation found for '{0}'", typeof(T).Name);
          if (Logger.IsErrorEnabled())
            Logger.Error(msg);

          throw new ArgumentException(msg);
        }

        try
        {
          var loadedType = services.Single();
          // The type needs a public parameterless constructor. A failing constructor returns
          // false.
          instance = (T)Activator.CreateInstance(loadedType);
          return true;
        }
        catch (Exception e)
        {
          if (Logger.IsErrorEnabled())
          {
            Logger.Error("RemoteProxy.LoadService error");
            Logger.Error(e);
          }

          return false;
        }        
      }
      catch (Exception e)
      {
        if (Logger.IsErrorEnabled())
        {
          Logger.Error("RemoteProxy.LoadService error");
          Logger.Error(e);
        }

        return false;
      }
    }

    /// <summary>
    /// Service locator, returning the concrete classes assignable to the 
    /// requested type, that will later be used to obtain the referenced 
    /// instance through dynamic activation (using reflection)
    /// </summary>
    /// <typeparam name="T">Type of the directly referenced instance</typeparam>
    /// <param name="types">Full list of public <see cref="Type"/>'s defined 
    /// in a specific <see cref="Assembly"/></param>
    /// <returns><see cref="Type"/> array if services are located, empty otherwise</returns>
    private Type[] LocateServices<T>(Type[] types)
    {
      IList<Type> list = new List<Type>();
      foreach (var type in types)
      {
        // Interfaces, abstract classes and value types are skipped. A subclass of an implementing
        // class also matches, so the pair triggers the more-than-one case.
        if (type.IsClass && !type.IsAbstract && typeof(T).IsAssignableFrom(type))
          list.Add(type);
      }

      return list.ToArray();
    }
	}
}
