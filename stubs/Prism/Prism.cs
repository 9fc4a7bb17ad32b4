// Stand-in for Prism 4's Unity bootstrapper and event aggregator and for the Common Service Locator 1.x
// interface (not served in these versions). The bootstrapper keeps a small type map: a registered type
// resolves to its mapped class, created once when registered as a singleton.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;

namespace Microsoft.Practices.ServiceLocation
{
    public interface IServiceLocator : IServiceProvider
    {
        object GetInstance(Type serviceType);
        TService GetInstance<TService>();
    }
}

namespace Microsoft.Practices.Prism.Events
{
    public interface IEventAggregator
    {
        TEventType GetEvent<TEventType>() where TEventType : new();
    }

    /// <summary>Keeps one event object per event type.</summary>
    public class EventAggregator : IEventAggregator
    {
        private readonly Dictionary<Type, object> _events = new Dictionary<Type, object>();

        public TEventType GetEvent<TEventType>() where TEventType : new()
        {
            lock (_events)
            {
                object existing;
                if (!_events.TryGetValue(typeof(TEventType), out existing))
                {
                    existing = new TEventType();
                    _events[typeof(TEventType)] = existing;
                }
                return (TEventType)existing;
            }
        }
    }
}

namespace Microsoft.Practices.Prism.UnityExtensions
{
    using Microsoft.Practices.ServiceLocation;

    /// <summary>The container the bootstrapper fills: type mappings, singletons created on first use.</summary>
    public class TypeMapContainer
    {
        private readonly Dictionary<Type, Type> _mappings = new Dictionary<Type, Type>();
        private readonly HashSet<Type> _singletonTypes = new HashSet<Type>();
        private readonly Dictionary<Type, object> _singletons = new Dictionary<Type, object>();

        public bool IsRegistered(Type from)
        {
            return _mappings.ContainsKey(from);
        }

        public void RegisterType(Type from, Type to, bool singleton)
        {
            _mappings[from] = to;
            _singletons.Remove(from);
            if (singleton) _singletonTypes.Add(from); else _singletonTypes.Remove(from);
        }

        public void RegisterInstance(Type from, object instance)
        {
            _mappings[from] = instance.GetType();
            _singletonTypes.Add(from);
            _singletons[from] = instance;
        }

        public object Resolve(Type type)
        {
            object instance;
            if (_singletons.TryGetValue(type, out instance)) return instance;
            Type to;
            if (!_mappings.TryGetValue(type, out to)) to = type;
            if (to.IsAbstract || to.IsInterface)
                throw new InvalidOperationException("No mapping registered for " + type.FullName);
            // The constructor with the most parameters is used; each parameter is resolved in turn.
            var ctor = to.GetConstructors().OrderByDescending(c => c.GetParameters().Length).First();
            instance = ctor.Invoke(ctor.GetParameters().Select(p => Resolve(p.ParameterType)).ToArray());
            if (_singletonTypes.Contains(type)) _singletons[type] = instance;
            return instance;
        }
    }

    /// <summary>Service locator over the bootstrapper's container.</summary>
    public class UnityServiceLocatorAdapter : IServiceLocator
    {
        private readonly TypeMapContainer _container;

        public UnityServiceLocatorAdapter(TypeMapContainer container)
        {
            _container = container;
        }

        public object GetInstance(Type serviceType)
        {
            return _container.Resolve(serviceType);
        }

        public TService GetInstance<TService>()
        {
            return (TService)_container.Resolve(typeof(TService));
        }

        public object GetService(Type serviceType)
        {
            return GetInstance(serviceType);
        }
    }

    /// <summary>Creates the container, lets the application configure it, then creates the shell.</summary>
    public abstract class UnityBootstrapper
    {
        public TypeMapContainer Container { get; private set; }

        public DependencyObject Shell { get; protected set; }

        public void Run()
        {
            Container = new TypeMapContainer();
            Container.RegisterInstance(typeof(TypeMapContainer), Container);
            ConfigureContainer();
            Shell = CreateShell();
        }

        protected abstract DependencyObject CreateShell();

        protected virtual void ConfigureContainer()
        {
        }

        protected void RegisterTypeIfMissing(Type fromType, Type toType, bool registerAsSingleton)
        {
            if (!Container.IsRegistered(fromType))
                Container.RegisterType(fromType, toType, registerAsSingleton);
        }
    }
}
