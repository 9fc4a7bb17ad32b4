// Test helper: runs a Windows service class of the tree in its own application domain, whose base folder is
// the test's output folder and whose configuration file is the one the test writes there (the service's
// <name>.exe.config), as the service manager would run it. OnStart, OnStop and the timer handlers are
// called by name.
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Threading;

namespace Monitor.Tests
{
    public sealed class ServiceDomain : IDisposable
    {
        /// <summary>The test's output folder (not the shadow copy that the runner loads the tests from).</summary>
        public static readonly string Folder = Path.GetDirectoryName(new Uri(typeof(ServiceDomain).Assembly.CodeBase).LocalPath) + Path.DirectorySeparatorChar;

        private readonly AppDomain _domain;
        private readonly Runner _runner;

        /// <summary>Creates the service (program file, type) in a domain that reads configFile (a file name in the output folder).</summary>
        public ServiceDomain(string programFile, string typeName, string configFile)
        {
            var setup = new AppDomainSetup { ApplicationBase = Folder, ConfigurationFile = Path.Combine(Folder, configFile) };
            _domain = AppDomain.CreateDomain("service" + Guid.NewGuid().ToString("N"), null, setup);
            _runner = (Runner)_domain.CreateInstanceAndUnwrap(typeof(Runner).Assembly.FullName, typeof(Runner).FullName);
            _runner.Create(programFile, typeName);
        }

        public object Call(string method, params object[] args) => _runner.Call(method, args);

        public void Start() => _runner.Call("OnStart", new object[] { new string[0] });

        public void Stop() => _runner.Call("OnStop", new object[0]);

        /// <summary>The lines that the sample business objects wrote in the service's domain.</summary>
        public string[] BusinessObjectLines => _runner.BusinessObjectLines();

        public void Dispose() => AppDomain.Unload(_domain);

        /// <summary>Waits (20 s at most) until the file exists and holds text.</summary>
        public static string WaitForText(string path, string text)
        {
            var limit = DateTime.Now.AddSeconds(20);
            while (DateTime.Now < limit)
            {
                if (File.Exists(path))
                {
                    string content;
                    try { content = File.ReadAllText(path); } catch (IOException) { content = ""; }
                    if (content.Contains(text)) return content;
                }
                Thread.Sleep(100);
            }
            return File.Exists(path) ? File.ReadAllText(path) : "";
        }

        public sealed class Runner : MarshalByRefObject
        {
            private object _service;

            public void Create(string programFile, string typeName)
            {
                var program = Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, programFile));
                _service = Activator.CreateInstance(program.GetType(typeName, true), true);
            }

            public object Call(string name, object[] args)
            {
                for (var t = _service.GetType(); t != null; t = t.BaseType)
                {
                    var m = t.GetMethod(name, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.DeclaredOnly);
                    if (m != null)
                    {
                        try { return m.Invoke(_service, args); }
                        catch (TargetInvocationException e) { throw new InvalidOperationException(e.InnerException.ToString()); }
                    }
                }
                throw new MissingMethodException(_service.GetType().FullName, name);
            }

            public string[] BusinessObjectLines()
            {
                lock (SampleBusinessObject.Lines) return SampleBusinessObject.Lines.ToArray();
            }
        }
    }

    /// <summary>
    /// A .NET business object of the service bus (action type SBActionTypeInstanceBONet): it records the
    /// parameter line of the session it runs for.
    /// </summary>
    public class SampleBusinessObject
    {
        public static readonly List<string> Lines = new List<string>();

        public object Session { get; set; }

        public bool StartProcess()
        {
            lock (Lines) Lines.Add(((dynamic)Session).GetParameterLine());
            return true;
        }

        public bool Terminate() => true;
    }
}
