/*
 * Prepares controller tests around a shared IoC container. InitIoC loads a registration object
 * from each named assembly, registers it into the container singleton, and collects that
 * assembly's exported controller types, which GetModules then returns. DisposeIoC disposes the
 * container and clears the collected types, so it pairs with InitIoC around a test run. Browsers
 * come either from an in-process Nancy browser given this configurator, or from a REST browser
 * aimed at a locally started SolnoVio process that is reused across calls.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using CsQuery.ExtensionMethods;
using CsQuery.ExtensionMethods.Internal;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.IoC;
using SolraDex.AlyCE.Shared.WebApi.Client;

namespace SolraDex.AlyCE.Services.Controllers.Testing
{
    public abstract class BaseControllerTests : ITestConfigurator
    {
        /// <summary>
        /// Static, so every test instance shares it. It is replaced by each InitIoC call and reset
        /// to null by DisposeIoC.
        /// </summary>
        private static IList<Type> _modules;

        /// <summary>
        /// Throws on a null array and on an assembly that yields no registration. Null or empty
        /// names are skipped, so an all-empty array leaves an empty module list. Types from any
        /// earlier call are dropped.
        /// </summary>
        protected static void InitIoC(params string[] assemblyNames)
        {
            if (assemblyNames == null) throw new ArgumentNullException("assemblyNames");

            _modules = new List<Type>();
            foreach (string an in assemblyNames)
            {
                if (string.IsNullOrEmpty(an))
                {
                    continue;
                }

                IIoCRegistration iocRegistration = Loader.CreateInstance<IIoCRegistration>(an);
                if (iocRegistration == null)
                {
                    string message = string.Format("IIoCRegistration instance null: assembly '{0}'", an);
                    throw new InvalidOperationException(message);
                }

                IIoCContainer iocContainer = IoCContainer.Instance;
                if (iocContainer == null)
                {
                    throw new InvalidOperationException("IoCContainer.Instance null");
                }

                iocRegistration.Register(iocContainer);

                // Controllers are looked up only in the assembly that defines the registration
                // type.
                Assembly assembly = iocRegistration.GetType().Assembly;
                var assTypes = assembly.GetExportedTypes();
                // IsAssignableFrom also matches abstract subclasses such as V1Controller, and
                // BaseController itself if that assembly exports it.
                var tc = assTypes.Where(t => typeof(BaseController).IsAssignableFrom(t));
                _modules.AddRange(tc);
            }
        }

        protected static void DisposeIoC()
        {
            if (IoCContainer.Instance != null)
                IoCContainer.Instance.Dispose();
            _modules = null;
        }

        public virtual IEnumerable<Type> GetModules()
        {
            // Before InitIoC or after DisposeIoC this yields an empty sequence rather than null.
            return _modules ?? new Type[] {};
        }

        public virtual string UtenteApplicativo => "demouser";

        public virtual string IdAziendaDefault => "1";

        protected IBrowser CreateBrowser(bool forceNancy = false)
        {
            forceNancy = true;
            if (forceNancy)
                return new NancyBrowser(this);
            else
                return CreateRestEnvBrowser();
        }

        /// <summary>
        /// Both fields are static. Stale processes are therefore killed once per application
        /// domain, and one started process serves every later REST browser.
        /// </summary>
        static bool _atStart = true;
        static Process _process = null;

        private static IBrowser CreateRestEnvBrowser()
        {
            // Only on the first call, running SolnoVio processes are killed before a new one
            // is started.
            if (_atStart)
            {
                var processes = Process.GetProcessesByName("SolnoVio");
                if (processes.Any())
                    processes.ForEach(p => p.Kill());
                _atStart = false;
            }

            // The 15-second sleep gives the new process time to start listening. Nothing checks
            // that it actually did.
            if (_process == null)
            {
                string rd = PathHelper.RootDir;
                var psi = new ProcessStartInfo("SolnoVio.exe")
                {
                    Arguments = string.Format("-s {0} - p {1} {2}", "localhost", "9080", string.Empty),
                    WorkingDirectory = rd
                };

                _process = Process.Start(psi);

                TimeSpan s15 = TimeSpan.FromSeconds(15);
                System.Threading.Thread.Sleep(s15);
            }

            // Host and port match the values passed to the started process.
            string baseUrl = string.Format("http://{0}:{1}/", "localhost", "9080");
            return new RestBrowser(baseUrl);
        }
    }
}
