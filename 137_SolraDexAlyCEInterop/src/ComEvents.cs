using System;
using System.ComponentModel;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices.ComTypes;

namespace SolraDex.AlyCE.Interop;

/// <summary>
/// Ties an events interface of a wrapped COM class to the sink class that receives the COM
/// events (InterfaceId: the source dispinterface).
/// </summary>
[AttributeUsage(AttributeTargets.Interface, Inherited = false)]
public sealed class ComEventsAttribute : Attribute
{
    public ComEventsAttribute(Type sinkType, string interfaceId)
    {
        SinkType = sinkType;
        InterfaceId = interfaceId;
    }

    public Type SinkType { get; }

    public string InterfaceId { get; }
}

/// <summary>
/// Base of the event sinks: the COM object calls the sink's dispinterface methods through its
/// connection point, and the sink raises them (RaiseEvent) to the handlers added on the wrapper.
/// A handler is kept under the static field "&lt;event&gt;Event" of the sink class.
/// </summary>
public abstract class ComEventSink
{
    private readonly EventHandlerList _handlers = new EventHandlerList();
    private IConnectionPoint? _connectionPoint;
    private int _cookie;

    /// <summary>
    /// The wrapper the events are raised for.
    /// </summary>
    public object? Sender { get; internal set; }

    protected void RaiseEvent(object key, object[] args)
    {
        Delegate? handler;
        lock (_handlers)
        {
            handler = _handlers[key];
        }
        if (handler is null) return;

        try
        {
            handler.DynamicInvoke(args);
        }
        catch (TargetInvocationException e) when (e.InnerException != null)
        {
            ExceptionDispatchInfo.Capture(e.InnerException).Throw();
        }
    }

    internal void AddHandler(string eventName, Delegate handler)
    {
        lock (_handlers)
        {
            _handlers.AddHandler(KeyOf(eventName), handler);
        }
    }

    internal void RemoveHandler(string eventName, Delegate handler)
    {
        lock (_handlers)
        {
            _handlers.RemoveHandler(KeyOf(eventName), handler);
        }
    }

    private object KeyOf(string eventName)
    {
        var field = GetType().GetField(eventName + "Event", BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic);
        if (field is null)
        {
            throw new MissingFieldException(GetType().FullName, eventName + "Event");
        }
        return field.GetValue(null);
    }

    /// <summary>
    /// Connects to the source's connection point for the events interface (an object without
    /// connection points raises no events).
    /// </summary>
    internal void Advise(object source, Guid interfaceId)
    {
        if (source is IConnectionPointContainer container)
        {
            container.FindConnectionPoint(ref interfaceId, out var connectionPoint);
            connectionPoint.Advise(this, out _cookie);
            _connectionPoint = connectionPoint;
        }
    }

    internal void Unadvise()
    {
        if (_connectionPoint is null) return;
        _connectionPoint.Unadvise(_cookie);
        _connectionPoint = null;
    }
}
