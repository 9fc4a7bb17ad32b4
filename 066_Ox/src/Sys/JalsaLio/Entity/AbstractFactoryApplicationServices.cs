/*
 * Builds a registry of application-service implementations by scanning one assembly, then creates
 * service instances on request by contract type. The constructor keeps every concrete class that
 * carries OxRegistryApplicationServiceAttribute and implements the contract named there, mapping
 * contract type to implementing type. NewServices looks the requested contract up in that map and
 * hands the implementing type to ClassUtils.NewInstance. The map is filled only in the constructor
 * and only read afterwards.
 */
namespace Ox.Sys.JalsaLio.Entity 
{
    using System;
    using System.Collections.Generic;
	using System.Reflection;
	

    using Ox.Framework.Sys.Utils;
    using Ox.Sys.ModelException;
    using Ox.Sys.JalsaLio.Entity.Services;

    public abstract class AbstractFactoryApplicationServices : OxObject, IOxFactoryApplicationServices
    {
        /// <summary>
        /// A null assembly is rejected before any scan. A class marked with the attribute that is
        /// abstract, or that does not implement its declared contract, stops construction with
        /// OxTechnicalException.
        /// </summary>
        protected AbstractFactoryApplicationServices(Assembly assemblyImplementation)
        {
            if (assemblyImplementation == null)
            {
                throw new OxArgumentNullException("assemblyImplementation");
            }
            registriesServices = new Dictionary<Type, Type>();
            Type[] arrtyp = assemblyImplementation.GetTypes();
            if (CollectionUtils.IsElementArray(arrtyp)) 
            {
                foreach (Type t in arrtyp)
                {
                    if (t.IsClass)
                    {
                        OxRegistryApplicationServiceAttribute oxReg =
                        StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<OxRegistryApplicationServiceAttribute, Type>(t, false);
                        if (oxReg != null)
                        {
                            if (t.IsAbstract) 
                            {
                                throw new OxTechnicalException(t.FullName + " is Abstract, not registry");
                            }

                            if (!ClassUtils.CheckInterface(t, oxReg.Contract, false)) 
                            {
                                throw new OxTechnicalException(t.FullName + " not implemented the contract : " + oxReg.Contract.FullName);
                            }
                            // Dictionary.Add throws ArgumentException if two classes register the
                            // same contract, so each contract can have only one implementation per
                            // assembly.
                            registriesServices.Add(oxReg.Contract, t);
                        }
                    }
                }
            }
        }

        public IApplicationService NewServices(Type type)
        {
            // The key is the contract type, not the implementing type, so asking for a concrete
            // class name fails unless it is itself a registered contract. An unregistered type
            // ends in FactoryApplicationServicesException.
            if (registriesServices.ContainsKey(type))
            {
                return (IApplicationService)ClassUtils.NewInstance(registriesServices[type], true);
            }
            throw new FactoryApplicationServicesException(type.FullName + " not defined");
        }

        /// <summary>
        /// Generic shortcut that passes typeof(T) and casts the result back to T.
        /// </summary>
        public T NewServices<T>() where T : IApplicationService
        {
            return (T)NewServices(typeof(T));
        }

        private Dictionary<Type, Type> registriesServices;
    }
}
