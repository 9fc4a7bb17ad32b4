// Stand-in for the TinyIoC container, written from its callers in this tree: 065_SolraDexAlyCEIoC
// (namespace TinyIoC) and the Nancy bootstrappers of 007 (namespace Nancy.TinyIoc; stubs/Nancy compiles
// this same file with NANCY_TINYIOC defined). Only the members those callers use: registration by type,
// name or instance with singleton / multi-instance lifetimes, resolution with constructor injection,
// IEnumerable<T> injection and ResolveAll.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

#if NANCY_TINYIOC
namespace Nancy.TinyIoc
#else
namespace TinyIoC
#endif
{
    public class TinyIoCResolutionException : Exception
    {
        public TinyIoCResolutionException(Type type, string name = null, Exception inner = null)
            : base(string.Format("Unable to resolve type: {0}{1}", type.FullName, string.IsNullOrEmpty(name) ? "" : " (name '" + name + "')"), inner)
        {
        }
    }

    public sealed class TinyIoCContainer : IDisposable
    {
        private static readonly TinyIoCContainer _current = new TinyIoCContainer();

        /// <summary>The process-wide container.</summary>
        public static TinyIoCContainer Current
        {
            get { return _current; }
        }

        internal sealed class Registration
        {
            public Type Implementation;
            public object Instance;
            public bool Singleton;
            public bool Owned;
        }

        // Key: registered type + name ("" for the unnamed registration); the list keeps registration order.
        private readonly Dictionary<Tuple<Type, string>, Registration> _registrations = new Dictionary<Tuple<Type, string>, Registration>();
        private readonly List<Tuple<Type, string>> _order = new List<Tuple<Type, string>>();
        private readonly object _lock = new object();

        /// <summary>Lets the caller change the lifetime of the registration just made.</summary>
        public sealed class RegisterOptions
        {
            private readonly TinyIoCContainer _container;
            private readonly Registration _registration;

            internal RegisterOptions(TinyIoCContainer container, Registration registration)
            {
                _container = container;
                _registration = registration;
            }

            public RegisterOptions AsSingleton()
            {
                if (_registration.Implementation == null)
                    throw new InvalidOperationException("An instance registration is already a singleton");
                lock (_container._lock) _registration.Singleton = true;
                return this;
            }

            public RegisterOptions AsMultiInstance()
            {
                if (_registration.Implementation == null)
                    throw new InvalidOperationException("An instance registration cannot be multi-instance");
                lock (_container._lock)
                {
                    _registration.Singleton = false;
                    _registration.Instance = null;
                }
                return this;
            }
        }

        #region Register
        public RegisterOptions Register(Type registerType, Type registerImplementation)
        {
            return Register(registerType, registerImplementation, string.Empty);
        }

        public RegisterOptions Register(Type registerType, Type registerImplementation, string name)
        {
            if (registerType == null) throw new ArgumentNullException("registerType");
            if (registerImplementation == null) throw new ArgumentNullException("registerImplementation");
            if (!registerType.IsAssignableFrom(registerImplementation))
                throw new ArgumentException(string.Format("{0} does not implement {1}", registerImplementation.FullName, registerType.FullName));
            if (registerImplementation.IsAbstract || registerImplementation.IsInterface)
                throw new ArgumentException(string.Format("{0} cannot be created", registerImplementation.FullName));
            // Services registered under an interface or abstract type are shared by default; a concrete
            // type registered as itself gets a new object on every resolve.
            var registration = new Registration
            {
                Implementation = registerImplementation,
                Singleton = registerType.IsInterface || registerType.IsAbstract
            };
            return Add(registerType, name, registration);
        }

        public RegisterOptions Register(Type registerType, object instance)
        {
            return Register(registerType, instance, string.Empty);
        }

        public RegisterOptions Register(Type registerType, object instance, string name)
        {
            if (registerType == null) throw new ArgumentNullException("registerType");
            if (instance == null) throw new ArgumentNullException("instance");
            if (!registerType.IsInstanceOfType(instance))
                throw new ArgumentException(string.Format("The instance is not a {0}", registerType.FullName));
            return Add(registerType, name, new Registration { Instance = instance, Singleton = true });
        }

        public RegisterOptions Register<TRegister, TImplementation>()
            where TRegister : class
            where TImplementation : class, TRegister
        {
            return Register(typeof(TRegister), typeof(TImplementation));
        }

        public RegisterOptions Register<TRegister, TImplementation>(string name)
            where TRegister : class
            where TImplementation : class, TRegister
        {
            return Register(typeof(TRegister), typeof(TImplementation), name);
        }

        public RegisterOptions Register<TRegister, TImplementation>(TImplementation instance)
            where TRegister : class
            where TImplementation : class, TRegister
        {
            return Register(typeof(TRegister), (object)instance);
        }

        public RegisterOptions Register<TRegister>(TRegister instance)
            where TRegister : class
        {
            return Register(typeof(TRegister), (object)instance);
        }

        private RegisterOptions Add(Type registerType, string name, Registration registration)
        {
            var key = Tuple.Create(registerType, name ?? string.Empty);
            lock (_lock)
            {
                if (!_registrations.ContainsKey(key)) _order.Add(key);
                _registrations[key] = registration;
            }
            return new RegisterOptions(this, registration);
        }
        #endregion Register

        #region Resolve
        public T Resolve<T>() where T : class
        {
            return (T)Resolve(typeof(T));
        }

        public T Resolve<T>(string name) where T : class
        {
            return (T)Resolve(typeof(T), name);
        }

        public object Resolve(Type resolveType)
        {
            return Resolve(resolveType, string.Empty);
        }

        public object Resolve(Type resolveType, string name)
        {
            if (resolveType == null) throw new ArgumentNullException("resolveType");
            return ResolveInternal(resolveType, name ?? string.Empty, new HashSet<Type>());
        }

        public bool CanResolve(Type resolveType)
        {
            return CanResolveInternal(resolveType, string.Empty, new HashSet<Type>());
        }

        public IEnumerable<T> ResolveAll<T>(bool includeUnnamed) where T : class
        {
            return ResolveAll(typeof(T), includeUnnamed).Cast<T>().ToList();
        }

        public IEnumerable<object> ResolveAll(Type resolveType, bool includeUnnamed)
        {
            List<Tuple<Type, string>> keys;
            lock (_lock)
                keys = _order.Where(k => k.Item1 == resolveType && (includeUnnamed || k.Item2.Length > 0)).ToList();
            return keys.Select(k => ResolveInternal(k.Item1, k.Item2, new HashSet<Type>())).ToList();
        }

        private Registration Find(Type type, string name)
        {
            Registration registration;
            lock (_lock)
                return _registrations.TryGetValue(Tuple.Create(type, name), out registration) ? registration : null;
        }

        private object ResolveInternal(Type type, string name, HashSet<Type> resolving)
        {
            var registration = Find(type, name);
            if (registration != null)
                return FromRegistration(type, name, registration, resolving);
            if (name.Length > 0)
                throw new TinyIoCResolutionException(type, name);

            // Unregistered: a sequence gets every registration of its item type, a concrete class is built.
            var itemType = EnumerableItemType(type);
            if (itemType != null)
            {
                var items = ResolveAll(itemType, true).ToList();
                var array = Array.CreateInstance(itemType, items.Count);
                for (int i = 0; i < items.Count; i++) array.SetValue(items[i], i);
                return array;
            }
            if (type.IsClass && !type.IsAbstract && type != typeof(string))
                return Construct(type, resolving);
            throw new TinyIoCResolutionException(type, name);
        }

        private object FromRegistration(Type type, string name, Registration registration, HashSet<Type> resolving)
        {
            if (registration.Implementation == null) return registration.Instance;
            if (!registration.Singleton) return Construct(registration.Implementation, resolving);
            lock (registration)
            {
                if (registration.Instance == null)
                {
                    registration.Instance = Construct(registration.Implementation, resolving);
                    registration.Owned = true;
                }
                return registration.Instance;
            }
        }

        private static Type EnumerableItemType(Type type)
        {
            if (type.IsArray) return type.GetElementType();
            if (type.IsGenericType && type.GetGenericTypeDefinition() == typeof(IEnumerable<>))
                return type.GetGenericArguments()[0];
            return null;
        }

        private object Construct(Type type, HashSet<Type> resolving)
        {
            if (!resolving.Add(type))
                throw new TinyIoCResolutionException(type, null, new InvalidOperationException("Circular dependency"));
            try
            {
                // The constructor with the most parameters that can all be resolved wins.
                foreach (var ctor in type.GetConstructors().OrderByDescending(c => c.GetParameters().Length))
                {
                    var parameters = ctor.GetParameters();
                    if (!parameters.All(p => CanResolveInternal(p.ParameterType, string.Empty, new HashSet<Type>(resolving))))
                        continue;
                    var args = parameters.Select(p => ResolveInternal(p.ParameterType, string.Empty, resolving)).ToArray();
                    try
                    {
                        return ctor.Invoke(args);
                    }
                    catch (TargetInvocationException e)
                    {
                        throw new TinyIoCResolutionException(type, null, e.InnerException);
                    }
                }
                throw new TinyIoCResolutionException(type);
            }
            finally
            {
                resolving.Remove(type);
            }
        }

        private bool CanResolveInternal(Type type, string name, HashSet<Type> resolving)
        {
            if (Find(type, name) != null) return true;
            if (name.Length > 0) return false;
            if (EnumerableItemType(type) != null) return true;
            if (!type.IsClass || type.IsAbstract || type == typeof(string) || resolving.Contains(type)) return false;
            resolving.Add(type);
            return type.GetConstructors().Any(c => c.GetParameters().All(p => CanResolveInternal(p.ParameterType, string.Empty, resolving)));
        }
        #endregion Resolve

        /// <summary>
        /// Disposes the singletons the container created; registrations stay, and a later resolve builds
        /// them again.
        /// </summary>
        public void Dispose()
        {
            List<Registration> owned;
            lock (_lock)
                owned = _registrations.Values.Where(r => r.Owned && r.Instance != null).ToList();
            foreach (var registration in owned)
            {
                var disposable = registration.Instance as IDisposable;
                registration.Instance = null;
                registration.Owned = false;
                if (disposable != null) disposable.Dispose();
            }
        }
    }
}
