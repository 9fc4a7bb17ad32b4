// Test helpers: an output manager that keeps the messages, and calls of the generator's internal
// classes by name.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Output;

namespace DevTools.Tests
{
    public sealed class RecordingOutputManager : IOutputManager
    {
        public readonly List<Tuple<PriorityLevel, string>> Messages = new List<Tuple<PriorityLevel, string>>();

        public void Inform(string message, PriorityLevel priority = PriorityLevel.Info)
        {
            lock (Messages) Messages.Add(Tuple.Create(priority, message));
        }
    }

    public static class Generator
    {
        public static readonly Assembly Assembly = typeof(IAggregateOptions).Assembly;

        public static object New(string typeName, params object[] args)
        {
            var type = Assembly.GetType(typeName, true);
            return Activator.CreateInstance(type, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, args, null);
        }

        public static object Call(object target, string method, params object[] args)
        {
            var type = target as Type ?? target.GetType();
            var flags = BindingFlags.Public | BindingFlags.NonPublic | (target is Type ? BindingFlags.Static : BindingFlags.Instance);
            var candidates = type.GetMethods(flags).Where(m => m.Name == method && m.GetParameters().Length == args.Length).ToArray();
            try
            {
                return candidates.Single().Invoke(target is Type ? null : target, args);
            }
            catch (TargetInvocationException ex)
            {
                System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw();
                throw;
            }
        }

        public static Type Type(string typeName)
        {
            return Assembly.GetType(typeName, true);
        }
    }
}
