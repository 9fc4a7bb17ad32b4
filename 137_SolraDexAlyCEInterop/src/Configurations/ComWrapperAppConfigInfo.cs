/*
 * Connects the current server session to a COM session and exposes it as an IComWrapper. Init
 * chooses the adapter. A wrapper passed to the constructor is used as is and is never torn down
 * here. Without one, the factory builds a new wrapper, and disposing the adapter terminates and
 * releases it. Init then checks that the COM session's current company code equals the server
 * session's company code, and throws when they differ. The adapters check their arguments, forward
 * each call to IVB6ComWrapper, and turn any nonzero status code into an InvalidOperationException.
 */
using System;

using SolraDex.AlyCE.Interop.Helpers;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Common.Authentication;
using System.Transactions;
using SolraDex.AlyCE.Common.Authentication.AuthenticationAction;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Interop.Configurations;

public class ComWrapperAppConfigInfo : AppConfigInfo, IComWrapperProvider
{
    /// <summary>
    /// ConfigInfoId returns this key.
    /// </summary>
    public const String ConfigInfoIdKey = "ComWrapperAppConfigInfo";
    /// <summary>
    /// When this is non-null, Init wraps it in the static adapter, and disposal leaves the wrapper
    /// alive.
    /// </summary>
    private readonly IVB6ComWrapper? _externalComWrapper;

    /// <summary>
    /// Null until Init runs, and null again after disposal.
    /// </summary>
    private BaseComWrapperAdapter? _adapter;

    public override string ConfigInfoId => ConfigInfoIdKey;

    /// <summary>
    /// This constructor leaves _externalComWrapper null, so Init creates its own wrapper through
    /// the factory.
    /// </summary>
    public ComWrapperAppConfigInfo()
    {
    }

    public ComWrapperAppConfigInfo(IVB6ComWrapper? externalComWrapper)
    {
        _externalComWrapper = externalComWrapper;
    }

    public override void Init()
    {
        if (Logger.IsDebugEnabled())
        {
            Logger.Debug("ComWrapperAppConfigInfo initialization started");
        }

        // "Static" means an externally owned wrapper; otherwise the adapter owns a wrapper created
        // by the factory, and the debug log reports "ThreadStatic".
        var isStatic = _externalComWrapper is not null;

        if (isStatic)
        {
            _adapter = new StaticComWrapperAdapterImpl(_externalComWrapper!);
        }
        else
        {
            var comWrapper = VB6ComWrapperFactory.Create();
            _adapter = new ThreadStaticComWrapperAdapterImpl(comWrapper);
        }

        // Reads the global object "Gcls_DittaCorrente" through the CLSFW_DITTA shape and converts
        // its decimal CodDitta to Int32. For example, 12m becomes 12. Convert.ToInt32 rounds
        // fractional values and throws OverflowException when the value is outside the Int32
        // range.
        var comSessionCompanyCode = Convert.ToInt32(COMWrapper.Wrap<CLSFW_DITTA>(_adapter.GetGlobalObject("Gcls_DittaCorrente")).CodDitta);
        // A company code that is null, empty or not numeric counts as 0. So "" passes the check
        // only when the COM code is also 0, and "abc" against a COM code of 5 throws.
        if (!Int32.TryParse(ServerSession.Current.UserConfiguration.CompanyCode, out var preSessionCompanyCode))
        {
            preSessionCompanyCode = 0;
        }
        // The adapter is already assigned when this throws, so a later disposal still releases it.
        if (preSessionCompanyCode != comSessionCompanyCode)
        {
            if (Logger.IsErrorEnabled())
            {
                Logger.Error("Expected CodDittaNext '{0}' same as CodDittaCom '{1}'", preSessionCompanyCode, comSessionCompanyCode);
            }
            throw new InvalidOperationException("Invalid session data: ComSession <> NextSession");
        }

        if (Logger.IsDebugEnabled())
        {
            Logger.Debug("ComWrapperAppConfigInfo '{0}' initialization terminated", isStatic ? "Static" : "ThreadStatic");
        }
    }
    /// <summary>
    /// The null-forgiving operator only hides the null: before Init or after disposal this returns
    /// null.
    /// </summary>
    public IComWrapper Wrapper => _adapter!;

    /// <summary>
    /// The base resources are released first, then the adapter. Resetting the field to default
    /// makes a repeated call skip the adapter.
    /// </summary>
    protected override void DisposeManagedResources()
    {
        base.DisposeManagedResources();

        _adapter?.Dispose();
        _adapter = default;
    }

    /// <summary>
    /// Describes the shape the global company object is read through by COMWrapper.Wrap. Only
    /// CodDitta is read.
    /// </summary>
    interface CLSFW_DITTA
    {
        Decimal CodDitta { get; }
    }
}

/// <summary>
/// Shared argument checking and status-code handling for both adapters. Each subclass decides
/// whether Dispose ends the wrapped COM session.
/// </summary>
internal abstract class BaseComWrapperAdapter : IComWrapper, IDisposable
{
    private readonly IVB6ComWrapper _wrapper;

    protected BaseComWrapperAdapter(IVB6ComWrapper wrapper)
    {
        if (wrapper is null)
            throw new ArgumentNullException(nameof(wrapper));
        _wrapper = wrapper;
    }

    /// <summary>
    /// Lets the thread-static subclass hand the wrapper to VB6ComWrapperFactory.Release, and lets
    /// ExecuteSBUSAction call it.
    /// </summary>
    internal IVB6ComWrapper Wrapper => _wrapper;

    #region IComWrapper Member

    /// <summary>
    /// Empty names are rejected with ArgumentNullException, the same as null. A null returned by
    /// the COM side is passed through despite the null-forgiving operator.
    /// </summary>
    public object GetGlobalObject(string globalPropertyName)
    {
        if (String.IsNullOrEmpty(globalPropertyName))
        {
            throw new ArgumentNullException(nameof(globalPropertyName));
        }

        return _wrapper.GetGlobalObject(globalPropertyName)!;
    }

    /// <summary>
    /// Creates the object with empty interface and connection property names, the same as
    /// CreateComObject's defaults, and discards the object it returns.
    /// </summary>
    public void InitComObject(string progId, string dictionaryKey)
    {
        if (String.IsNullOrEmpty(progId))
        {
            throw new ArgumentNullException(nameof(progId));
        }
        if (String.IsNullOrEmpty(dictionaryKey))
        {
            throw new ArgumentNullException(nameof(dictionaryKey));
        }

        // InitCOMObject è deprecato: non si riesce a selezionare la ConnectionString -
        // che ora si può, ma non ha effetto sulla sessione
        _wrapper.CreateCOMObject(progId, dictionaryKey, "", "");
    }

    public object GetComObject(string dictionaryKey)
    {
        if (String.IsNullOrEmpty(dictionaryKey))
        {
            throw new ArgumentNullException(nameof(dictionaryKey));
        }

        return _wrapper.GetCOMObject(dictionaryKey)!;
    }

    /// <summary>
    /// Status code 0 means success; any other value, for example 3, throws "Operation failed:
    /// ErrorCode='3'".
    /// </summary>
    public void AssignSessionProperty(string dictionaryKey, string sessionPropertyName, string propertyNameToAssign)
    {
        if (String.IsNullOrEmpty(dictionaryKey))
        {
            throw new ArgumentNullException(nameof(dictionaryKey));
        }
        if (String.IsNullOrEmpty(sessionPropertyName))
        {
            throw new ArgumentNullException(nameof(sessionPropertyName));
        }
        if (String.IsNullOrEmpty(propertyNameToAssign))
        {
            throw new ArgumentNullException(nameof(propertyNameToAssign));
        }

        var result = _wrapper.AssignSessionProperty(dictionaryKey, sessionPropertyName, propertyNameToAssign);
        if (result == 0)
        {
            return;
        }
        throw new InvalidOperationException($"Operation failed: ErrorCode='{result}'");
    }

    /// <summary>
    /// Uses the same contract as AssignSessionProperty: all three names must be non-empty, and a
    /// nonzero code throws.
    /// </summary>
    public void AssignSessionObject(string dictionaryKey, string sessionObjectName, string propertyObjectToAssign)
    {
        if (String.IsNullOrEmpty(dictionaryKey))
        {
            throw new ArgumentNullException(nameof(dictionaryKey));
        }
        if (String.IsNullOrEmpty(sessionObjectName))
        {
            throw new ArgumentNullException(nameof(sessionObjectName));
        }
        if (String.IsNullOrEmpty(propertyObjectToAssign))
        {
            throw new ArgumentNullException(nameof(propertyObjectToAssign));
        }

        var result = _wrapper.AssignSessionObject(dictionaryKey, sessionObjectName, propertyObjectToAssign);
        if (result == 0)
        {
            return;
        }
        throw new InvalidOperationException($"Operation failed: ErrorCode='{result}'");
    }

    /// <summary>
    /// Only progId and dictionaryKey are checked. Empty property names are forwarded unchanged as
    /// object arguments.
    /// </summary>
    public object CreateComObject(string progId, string dictionaryKey, string activeInterfacePropertyName = "", string connectionPropertyName = "")
    {
        if (String.IsNullOrEmpty(progId))
        {
            throw new ArgumentNullException(nameof(progId));
        }
        if (String.IsNullOrEmpty(dictionaryKey))
        {
            throw new ArgumentNullException(nameof(dictionaryKey));
        }

        return _wrapper.CreateCOMObject(progId, dictionaryKey, activeInterfacePropertyName, connectionPropertyName)!;
    }

    /// <summary>
    /// Clears the named property of the stored object. This is the path for assigning null, which
    /// SetObjectInCOMObject refuses.
    /// </summary>
    public void SetNothingInComObject(string dictionaryKey, string propertyObjectToRemove)
    {
        if (String.IsNullOrEmpty(dictionaryKey))
        {
            throw new ArgumentNullException(nameof(dictionaryKey));
        }
        if (String.IsNullOrEmpty(propertyObjectToRemove))
        {
            throw new ArgumentNullException(nameof(propertyObjectToRemove));
        }

        var result = _wrapper.SetNothingInCOMObject(dictionaryKey, propertyObjectToRemove);
        if (result == 0)
        {
            return;
        }
        throw new InvalidOperationException($"Operation failed: ErrorCode='{result}'");
    }

    public void SetObjectInCOMObject(string dictionaryKey, string propertyObjectToAssign, object objectToAssign)
    {
        if (String.IsNullOrEmpty(dictionaryKey))
        {
            throw new ArgumentNullException(nameof(dictionaryKey));
        }
        if (String.IsNullOrEmpty(propertyObjectToAssign))
        {
            throw new ArgumentNullException(nameof(propertyObjectToAssign));
        }

        // A null value throws InvalidOperationException rather than ArgumentNullException, and the
        // message points callers to SetNothingInComObject.
        if (objectToAssign is null)
        {
            throw new InvalidOperationException($"Expected not NULL 'objectToAssign'. If you want assign NULL to '{propertyObjectToAssign}' call SetNothingInComObject method");
        }

        var result = _wrapper.SetObjectInCOMObject(dictionaryKey, propertyObjectToAssign, objectToAssign);
        if (result == 0)
        {
            return;
        }
        throw new InvalidOperationException($"Operation failed: ErrorCode='{result}'");
    }

    /// <summary>
    /// Removes the object stored under dictionaryKey. A nonzero status code throws, just as in the
    /// assign methods.
    /// </summary>
    public void ReleaseComObject(string dictionaryKey)
    {
        if (String.IsNullOrEmpty(dictionaryKey))
        {
            throw new ArgumentNullException(nameof(dictionaryKey));
        }

        var result = _wrapper.ReleaseCOMObject(dictionaryKey);
        if (result == 0)
        {
            return;
        }
        throw new InvalidOperationException($"Operation failed: ErrorCode='{result}'");
    }

    /// <summary>
    /// Takes no argument checks. The COM call runs inside a TransactionScope with Suppress, so it
    /// does not take part in any ambient transaction. The result is returned without inspecting
    /// IsError.
    /// </summary>
    public ISBUSActionResult ExecuteSBUSAction(Int32 actionCode, String param)
    {
        var options = AbstractConnectionProvider.GetTransactionOptions();
        ISBUSActionResult result;
        using (new TransactionScope(TransactionScopeOption.Suppress, options))
        {
            result = Wrapper.ExecuteSBUSAction(actionCode, param);
        }

        return result;
    }

    #endregion

    protected static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

    /// <summary>
    /// For the static adapter this is a no-op; for the thread-static adapter it terminates and
    /// disposes the wrapper.
    /// </summary>
    public abstract void Dispose();
}

/// <summary>
/// Adapter over a wrapper owned outside this class. Disposal deliberately leaves the wrapper
/// untouched.
/// </summary>
internal class StaticComWrapperAdapterImpl : BaseComWrapperAdapter
{
    public StaticComWrapperAdapterImpl(IVB6ComWrapper wrapper)
        : base(wrapper)
    {
    }

    public override void Dispose()
    {
        // Statico, non dispose
    }
}

/// <summary>
/// Adapter that owns a wrapper produced by VB6ComWrapperFactory.Create. Disposal passes it to
/// Release, which terminates the wrapper before disposing it.
/// </summary>
internal class ThreadStaticComWrapperAdapterImpl : BaseComWrapperAdapter
{
    public ThreadStaticComWrapperAdapterImpl(IVB6ComWrapper wrapper)
        : base(wrapper)
    {
    }

    public override void Dispose()
    {
        VB6ComWrapperFactory.Release(Wrapper);
    }
}
