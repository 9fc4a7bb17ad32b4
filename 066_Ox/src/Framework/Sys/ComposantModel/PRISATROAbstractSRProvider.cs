// Written from the callers in this part (the original file is missing): the providers of the
// resource strings that attributes name by key.
using System;
using System.Collections.Generic;
using System.Resources;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.ComposantModel
{
    public interface IITCSRProvider
    {
        ResourceManager SR { get; }
        string GetString(string name);
    }

    [Serializable]
    public abstract class PRISATROAbstractSRProvider : IITCSRProvider
    {
        public abstract ResourceManager SR { get; }

        /// <summary>The string of this name in the current UI culture, or null.</summary>
        public virtual string GetString(string name)
        {
            return SR.GetString(name);
        }
    }

    public static class SRAttributeControler
    {
        private static readonly Dictionary<Type, IITCSRProvider> providers = new Dictionary<Type, IITCSRProvider>();

        /// <summary>The provider type must implement IITCSRProvider and have a constructor without parameters.</summary>
        public static void CheckSRProvider(Type srProvider)
        {
            if (srProvider == null)
                throw new PRISATROArgNullException("srProvider");
            if (!typeof(IITCSRProvider).IsAssignableFrom(srProvider) || srProvider.IsAbstract
                || srProvider.GetConstructor(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic, null, Type.EmptyTypes, null) == null)
                throw new PRISATROInvalidSRProviderException(srProvider.FullName + " is not a valid IITCSRProvider");
        }

        /// <summary>The string of the resource name, or the name itself when the provider has none.</summary>
        public static string GetString(Type srProvider, string resourceName)
        {
            if (srProvider == null || STRUtils.IsNullOrEmpty(resourceName))
                return resourceName;
            IITCSRProvider provider;
            lock (providers)
            {
                if (!providers.TryGetValue(srProvider, out provider))
                {
                    CheckSRProvider(srProvider);
                    provider = (IITCSRProvider)ClassUtils.CreateNonPublicInstance(srProvider);
                    providers.Add(srProvider, provider);
                }
            }
            string value = provider.GetString(resourceName);
            return value ?? resourceName;
        }
    }
}
