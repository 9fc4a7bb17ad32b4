using System;

namespace SolraDex.AlyCE.Interop;

/// <summary>
/// The ProgId of the COM class behind a late-bound interface: COMWrapper.CreateInstance creates
/// that class and wraps it in the interface.
/// </summary>
[AttributeUsage(AttributeTargets.Interface | AttributeTargets.Class, Inherited = false)]
public sealed class ComProgIdAttribute : Attribute
{
    public ComProgIdAttribute(string progId)
    {
        ProgId = progId;
    }

    public string ProgId { get; }
}

/// <summary>
/// Marks a parameter that the COM server takes as a VARIANT; the late-bound call passes the
/// value as it is.
/// </summary>
[AttributeUsage(AttributeTargets.Parameter)]
public sealed class DispatchWrapperAttribute : Attribute
{
}
