/*
 * Holds one shared access point to a MEF CompositionContainer, so code can fetch exported parts by
 * type or by contract name. InitializeWith must run before either GetInstance overload. Until
 * then, both throw ApplicationException.
 */
using System;
using System.ComponentModel.Composition.Hosting;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Services
{
    internal class ServiceLocator
    {
        private static readonly ServiceLocator ServiceInstance = new ServiceLocator();
        private CompositionContainer _container;

        public ServiceLocator()
        {
        }

        /// <summary>
        /// Calling this again replaces the container; later lookups use the new one.
        /// </summary>
        public void InitializeWith(CompositionContainer container)
        {
            _container = container;
        }

        public T GetInstance<T>()
        {
            if (_container == null) throw new ApplicationException("Service locator not initialized");
            // GetExportedValue throws when there is not exactly one matching export.
            return _container.GetExportedValue<T>();
        }

        public T GetInstance<T>(string contractName)
        {
            if (_container == null) throw new ApplicationException("Service locator not initialized");
            return _container.GetExportedValue<T>(contractName);
        }

        #region Properties

        /// <summary>
        /// The constructor is public, so separate instances can exist, but only this one is shared.
        /// </summary>
        public static ServiceLocator Instance
        {
            get { return ServiceInstance; }
        }

        #endregion
    }
}
