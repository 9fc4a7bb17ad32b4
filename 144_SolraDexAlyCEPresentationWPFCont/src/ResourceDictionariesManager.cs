/*
 * Loads XAML resource dictionaries by relative URI and caches them in a static dictionary. Every
 * later request for the same string returns the same instance. Null or empty input returns null.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.ComponentModel.Composition.Hosting;
using System.ComponentModel.Composition;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.AlyCE.Presentation.WPF.Controls
{
    public class ResourceDictionariesManager
    {
        private static Dictionary<string, ResourceDictionary> _resourceDictionaries = new Dictionary<string, ResourceDictionary>();
        public static ResourceDictionary GetResourceDictionary(string uri)
        {
            if (!string.IsNullOrEmpty(uri))
            {
                if (!_resourceDictionaries.ContainsKey(uri))
                {
                    // An absolute URI string makes this Uri constructor throw. If loading or the
                    // cast fails, nothing is cached and the exception propagates.
                    var x = new Uri(uri, UriKind.Relative);
                    _resourceDictionaries.Add(uri, (ResourceDictionary)Application.LoadComponent(x));
                }

                return _resourceDictionaries[uri];
            }

            return null;

        }
    }
}
