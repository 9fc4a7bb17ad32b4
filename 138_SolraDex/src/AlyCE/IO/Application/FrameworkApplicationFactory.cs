/*
 * Maps a requested application interface to the internal class that implements it. Callers get
 * working instances while the concrete types stay internal.
 */
namespace SolraDex.AlyCE.IO.Application
{
    using System;

    public static class FrameworkApplicationFactory
    {
        /// <summary>
        /// TApplication must be an interface. The tests run from the specialised interfaces down to
        /// IFrameworkApplication, and the first one the requested type derives from decides the
        /// class, so the base check has to stay last. For example,
        /// Create&lt;IFrameworkApplicationExcel&gt;() fails the browser test and returns a
        /// FrameworkApplicationExcel. Create&lt;IFrameworkApplication&gt;() passes only the final
        /// test and gets a FrameworkApplication.
        /// </summary>
        public static TApplication Create<TApplication>() where TApplication : IFrameworkApplication 
        {
            Type type = typeof(TApplication);
            if (!type.IsInterface) {
                throw new ArgumentException(string.Format("Generic TApplication type '{0}' should be an interface", type.Name));
            }
            if (typeof (IFrameworkApplicationBrowser).IsAssignableFrom(type)) {
                // Casting through object lets a concrete class be returned as the type parameter,
                // which a direct cast would not compile.
                return (TApplication)(object)(new FrameworkApplicationBrowser());
            }
            if (typeof (IFrameworkApplicationExcel).IsAssignableFrom(type))
            {
                return (TApplication)(object)(new FrameworkApplicationExcel());
            }
            if (typeof (IFrameworkApplicationWord).IsAssignableFrom(type))
            {
                return (TApplication)(object)(new FrameworkApplicationWord());
            }
            if (typeof (IFrameworkApplicationQlikview).IsAssignableFrom(type))
            {
                return (TApplication)(object)(new FrameworkApplicationQlikview());
            }
            if (typeof(IFrameworkApplicationServer).IsAssignableFrom(type))
            {
                return (TApplication)(object)(new FrameworkApplicationServer());
            }
            if (typeof(IFrameworkApplication).IsAssignableFrom(type))
            {
                return (TApplication)(object)(new FrameworkApplication());
            }
            throw new ArgumentException(string.Format("Generic TApplication type '{0}' not supported", type.Name));
        }
    }
}
