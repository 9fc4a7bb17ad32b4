using System;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Interop.Configurations;

namespace SolraDex.AlyCE.Interop;

/// <summary>
/// The COM wrapper of a session: business code reaches the VB6 objects through the
/// ComWrapperAppConfigInfo that the host added to the session's configurations.
/// </summary>
public static class ComUtility
{
    public static IComWrapper TakeComWrapper(ISession session)
    {
        if (session == null) throw new ArgumentNullException(nameof(session));
        var clientSession = session as IClientSession
            ?? throw new InvalidOperationException("The session has no application configurations");
        var provider = clientSession.ApplicationConfiguration.GetConfiguration(ComWrapperAppConfigInfo.ConfigInfoIdKey) as IComWrapperProvider
            ?? throw new InvalidOperationException("The session has no '" + ComWrapperAppConfigInfo.ConfigInfoIdKey + "'");
        return provider.Wrapper;
    }
}

/// <summary>
/// Typed access to the late-bound values that COM objects hand back.
/// </summary>
public static class WrapperUtils
{
    /// <summary>
    /// A field of a recordset, as read from IFields by index or name.
    /// </summary>
    public static IField WrapField(object field)
    {
        if (field == null) throw new ArgumentNullException(nameof(field));
        return COMWrapper.Wrap<IField>(field);
    }
}
