/*
 * Hooks the current AppDomain's AssemblyResolve event so that assemblies the runtime cannot find
 * are loaded through a list of IAssemblyResolver objects. The hook lasts from SubscribeResolve
 * until Dispose is called on the returned object.
 */
using System;
using System.Collections.Generic;
using System.Reflection;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    /// <summary>
    /// Just a small helper that permit loading an assembly 
    /// suppose that the assembly reference another assembly wrongly
    /// <see cref="http://blogs.msdn.com/b/visualstudio/archive/2010/03/31/assemblies-containing-encrypted-or-packed-resources-aren-t-supported-by-the-vsix-extensibility-model.aspx"/>
    /// </summary>
    public sealed class AssemblyHelper : IDisposable
    {
        private readonly IEnumerable<IAssemblyResolver> _resolvers;

        private AssemblyHelper(IEnumerable<IAssemblyResolver> resolvers)
        {
            _resolvers = resolvers;
            // Each instance adds its own handler in the constructor, so each one must be disposed
            // to remove that handler.
            AppDomain.CurrentDomain.AssemblyResolve += Resolve;
        }

        public void Dispose()
        {
            AppDomain.CurrentDomain.AssemblyResolve -= Resolve;
        }

        /// <summary>
        /// Resolvers are tried in order, and the first that claims the name and loads without
        /// throwing wins; an exception moves on to the next resolver. Returning null tells the
        /// runtime that this handler could not resolve the name.
        /// </summary>
        private Assembly LoadAssembly(AssemblyName assemblyName)
        {
            foreach (IAssemblyResolver resolver in _resolvers)
            {
                if (resolver.CanResolve(assemblyName))
                {
                    try
                    {
                        return resolver.Load(assemblyName);
                    }
                    // ReSharper disable once EmptyGeneralCatchClause
                    catch
                    {
                    }
                }
            }

            return null;
        }

        private Assembly Resolve(object sender, ResolveEventArgs args)
        {
            return LoadAssembly(new AssemblyName(args.Name));
        }

        public static IDisposable SubscribeResolve(IEnumerable<IAssemblyResolver> resolvers)
        {
            return new AssemblyHelper(resolvers);
        }

        public static IDisposable SubscribeResolve(IAssemblyResolver resolver)
        {
            return new AssemblyHelper(new[] { resolver });
        }
    }
}
