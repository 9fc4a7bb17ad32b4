using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using Microsoft.VisualBasic;

namespace SolraDex.AlyCE.Interop;

/// <summary>
/// Late binding of COM objects to .NET interfaces: the interface's members are called on the
/// object by name (properties, indexers as the default "Item" member, methods with their ByRef
/// arguments copied back), results that the interface types as another interface are wrapped in
/// turn, events of interfaces marked [ComEvents] are joined through the object's connection points,
/// and Dispose releases the object.
/// </summary>
public static class COMWrapper
{
    /// <summary>
    /// Creates the COM class named by the interface's [ComProgId] and wraps it.
    /// </summary>
    public static T CreateInstance<T>() where T : class
    {
        var progId = typeof(T).GetCustomAttribute<ComProgIdAttribute>(false)?.ProgId;
        if (String.IsNullOrEmpty(progId))
        {
            throw new ArgumentException($"Interface '{typeof(T).FullName}' has no ComProgId");
        }

        var comObject = Interaction.CreateObject(progId!);
        return Wrap<T>(comObject);
    }

    /// <summary>
    /// Wraps a COM object (null gives null; an object that already is a T is returned as it is).
    /// </summary>
    public static T Wrap<T>(object comObject) where T : class
    {
        return (T)Wrap(typeof(T), comObject)!;
    }

    internal static object? Wrap(Type interfaceType, object? comObject)
    {
        if (comObject is null) return null;
        if (interfaceType.IsInstanceOfType(comObject)) return comObject;
        if (!interfaceType.IsInterface)
        {
            throw new ArgumentException($"'{interfaceType.FullName}' is not an interface");
        }

        // A wrapper of the same object under another interface: wrap the object itself.
        if (RemotingServices.IsTransparentProxy(comObject) && RemotingServices.GetRealProxy(comObject) is ComObjectProxy other)
        {
            comObject = other.Target;
        }

        return new ComObjectProxy(interfaceType, comObject).GetTransparentProxy();
    }

    /// <summary>
    /// Converts a late-bound result to the type the interface declares.
    /// </summary>
    internal static object? ConvertTo(object? value, Type type)
    {
        if (type == typeof(void)) return null;
        if (type.IsByRef) type = type.GetElementType()!;
        if (value is null)
        {
            return type.IsValueType ? Activator.CreateInstance(type) : null;
        }
        if (type.IsInstanceOfType(value)) return value;
        if (value is DBNull) return type.IsValueType ? Activator.CreateInstance(type) : null;
        if (type.IsInterface) return Wrap(type, value);
        if (type.IsEnum) return Enum.ToObject(type, Convert.ChangeType(value, Enum.GetUnderlyingType(type), CultureInfo.InvariantCulture));
        if (value is IConvertible && typeof(IConvertible).IsAssignableFrom(type))
        {
            return Convert.ChangeType(value, type, CultureInfo.InvariantCulture);
        }
        return value;
    }

    private sealed class ComObjectProxy : RealProxy
    {
        private const BindingFlags LateBinding = BindingFlags.Public | BindingFlags.Instance | BindingFlags.IgnoreCase;

        private readonly Dictionary<Type, ComEventSink> _sinks = new Dictionary<Type, ComEventSink>();

        public ComObjectProxy(Type interfaceType, object target)
            : base(interfaceType)
        {
            Target = target;
        }

        public object Target { get; private set; }

        public override IMessage Invoke(IMessage msg)
        {
            var call = (IMethodCallMessage)msg;
            var method = (MethodInfo)call.MethodBase;
            var args = call.Args;
            try
            {
                var result = Call(method, args);
                var parameters = method.GetParameters();
                for (var i = 0; i < parameters.Length; i++)
                {
                    if (parameters[i].ParameterType.IsByRef)
                    {
                        args[i] = ConvertTo(args[i], parameters[i].ParameterType);
                    }
                }
                return new ReturnMessage(ConvertTo(result, method.ReturnType), args, args.Length, call.LogicalCallContext, call);
            }
            catch (TargetInvocationException e) when (e.InnerException != null)
            {
                return new ReturnMessage(e.InnerException, call);
            }
            catch (Exception e)
            {
                return new ReturnMessage(e, call);
            }
        }

        private object? Call(MethodInfo method, object[] args)
        {
            if (method.DeclaringType == typeof(IDisposable))
            {
                Release();
                return null;
            }
            if (method.DeclaringType!.IsInstanceOfType(Target))
            {
                // Members the object itself implements (IEnumerable, object's members).
                return method.Invoke(Target, args);
            }

            var targetType = Target.GetType();
            if (method.IsSpecialName)
            {
                var name = method.Name.Substring(method.Name.IndexOf('_') + 1);
                if (method.Name.StartsWith("get_", StringComparison.Ordinal))
                {
                    return targetType.InvokeMember(name, LateBinding | BindingFlags.GetProperty, null, Target, args, CultureInfo.InvariantCulture);
                }
                if (method.Name.StartsWith("set_", StringComparison.Ordinal))
                {
                    return targetType.InvokeMember(name, LateBinding | BindingFlags.SetProperty, null, Target, args, CultureInfo.InvariantCulture);
                }
                if (method.Name.StartsWith("add_", StringComparison.Ordinal))
                {
                    GetSink(method.DeclaringType).AddHandler(name, (Delegate)args[0]);
                    return null;
                }
                if (method.Name.StartsWith("remove_", StringComparison.Ordinal))
                {
                    GetSink(method.DeclaringType).RemoveHandler(name, (Delegate)args[0]);
                    return null;
                }
            }
            return targetType.InvokeMember(method.Name, LateBinding | BindingFlags.InvokeMethod, null, Target, args, CultureInfo.InvariantCulture);
        }

        private ComEventSink GetSink(Type eventsInterface)
        {
            var attribute = eventsInterface.GetCustomAttribute<ComEventsAttribute>(false);
            if (attribute is null)
            {
                throw new InvalidOperationException($"Interface '{eventsInterface.FullName}' has no ComEvents");
            }

            lock (_sinks)
            {
                if (!_sinks.TryGetValue(attribute.SinkType, out var sink))
                {
                    sink = (ComEventSink)Activator.CreateInstance(attribute.SinkType, true);
                    sink.Sender = GetTransparentProxy();
                    sink.Advise(Target, new Guid(attribute.InterfaceId));
                    _sinks.Add(attribute.SinkType, sink);
                }
                return sink;
            }
        }

        private void Release()
        {
            lock (_sinks)
            {
                foreach (var sink in _sinks.Values) sink.Unadvise();
                _sinks.Clear();
            }

            if (Marshal.IsComObject(Target))
            {
                Marshal.ReleaseComObject(Target);
            }
            else if (Target is IDisposable disposable)
            {
                disposable.Dispose();
            }
        }
    }
}
