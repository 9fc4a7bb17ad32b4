/*
 * Declares the managed view of the COM layer. IComWrapperProvider and IComWrapper are the contract
 * the rest of the program uses, and the adapters implement IComWrapper on top of IVB6ComWrapper.
 * IVB6ComWrapper mirrors the COM object's methods with in-parameters and nullability attributes,
 * and its ComProgId attribute names the COM class. ISBUSActionResult carries the outcome of a
 * service-bus action, and IConnection and IFields expose the few members needed from ADO objects.
 * The constants and enums hold fixed names and numeric values that must agree with the COM side.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Collections;
using SolraDex.AlyCE.Common.Extensions;
using System.Diagnostics.CodeAnalysis;

namespace SolraDex.AlyCE.Interop;

/// <summary>
/// Implemented by ComWrapperAppConfigInfo, whose Wrapper is valid only after Init.
/// </summary>
public interface IComWrapperProvider
{
    IComWrapper Wrapper { get; }
}

public interface IComWrapper
{
    /// <summary>
    /// In the adapter, an empty or null name throws ArgumentNullException.
    /// </summary>
    object GetGlobalObject(string globalPropertyName);

    /// <summary>
    /// InitCOMObject è deprecato: non si riesce a selezionare la ConnectionString -
    /// che ora si può, ma non ha effetto sulla sessione
    /// </summary>
    [Obsolete("usare object CreateComObject(progId, dictionaryKey, initParams)")]
    void InitComObject(string progId, string dictionaryKey);

    /// <summary>
    /// GetCOMObject è deprecato: non si riesce a selezionare la ConnectionString -
    /// che ora si può, ma non ha effetto sulla sessione
    /// </summary>
    [Obsolete("usare object CreateComObject(progId, dictionaryKey, initParams)")]
    object GetComObject(string dictionaryKey);
    /// <summary>
    /// Both property names default to empty strings. The adapter checks only progId and
    /// dictionaryKey.
    /// </summary>
    object CreateComObject
    (
        string progId,
        string dictionaryKey,
        string activeInterfacePropertyName = "",
        string connectionPropertyName = ""
    );

    /// <summary>
    /// These methods return nothing. In the adapter, a nonzero COM status code surfaces as
    /// InvalidOperationException.
    /// </summary>
    void AssignSessionProperty(string dictionaryKey, string sessionPropertyName, string propertyNameToAssign);
    void AssignSessionObject(string dictionaryKey, string sessionObjectName, string propertyObjectToAssign);
    void SetNothingInComObject(string dictionaryKey, string propertyObjectToRemove);
    void SetObjectInCOMObject(string dictionaryKey, string propertyObjectToAssign, object objectToAssign);
    void ReleaseComObject(string dictionaryKey);

    /// <summary>
    /// The adapter runs this call with ambient transactions suppressed.
    /// </summary>
    ISBUSActionResult ExecuteSBUSAction(Int32 actionCode, String param);
}

/// <summary>
/// Exposes only ConnectionString of an ADO connection.
/// </summary>
[ComProgId("ADODB.Connection")]
public interface IConnection : IDisposable
{
    string ConnectionString { get; set; }
}

/// <summary>
/// Reading a missing index throws COMException, as documented on the indexer, so check Count or the
/// available names first.
/// </summary>
public interface IFields : IEnumerable, IDisposable
{
    /// <exception cref="COMException">(0x80020009): The item denoted by this Index does not exist in the collection.</exception>
    [return: MaybeNull]
    object this[[NotNull] object Index] { get; }
    Int32 Count { get; }
}

/// <summary>
/// Its ProgId comes from ProgIdConstants.CLSFW_ComWrapperValue.
/// </summary>
[ComProgId(ProgIdConstants.CLSFW_ComWrapperValue)]
public interface IVB6ComWrapper : IDisposable
{
    /// <summary>
    /// Returns 0 on success. VB6ComWrapperFactory.Create throws on any other value.
    /// </summary>
    int Initialize(
        [DispatchWrapper]
        [In]
        [NotNull]
        string Server,
        [DispatchWrapper]
        [In]
        [NotNull]
        string DbName,
        [DispatchWrapper]
        [In]
        [NotNull]
        string UserId,
        [DispatchWrapper]
        [In]
        [NotNull]
        string Password,
        [DispatchWrapper]
        [In]
        [NotNull]
        string ApplicationName,
        [DispatchWrapper]
        [In]
        [NotNull]
        string ApplicationUsername,
        [DispatchWrapper]
        [In]
        [NotNull]
        string ApplicationPassword,
        Int64 CodiceDitta
    );

    /// <summary>
    /// Returns a status code that VB6ComWrapperFactory.Release only logs when it is nonzero.
    /// </summary>
    int Terminate();

    /// <summary>
    /// May return null when no global object has the given name.
    /// </summary>
    [return: AllowNull]
    object GetGlobalObject([In, AllowNull] string GlobalName);

    ISBUSActionResult ExecuteSBUSAction(
        Int32 ActionCode,
        [DispatchWrapper]
        [In]
        [AllowNull]
        string Param
    );

    /// <summary>
    /// Returns the object stored under CollectionKey, or null.
    /// </summary>
    [return: AllowNull]
    object GetCOMObject(
        [DispatchWrapper]
        [In]
        [AllowNull]
        string CollectionKey
    );

    /// <summary>
    /// This and the following int-returning methods report 0 for success. The adapter converts any
    /// other code into an exception.
    /// </summary>
    int AssignSessionProperty(
        [DispatchWrapper]
        [In]
        [NotNull]
        string CollectionKey,
        [DispatchWrapper]
        [In]
        [NotNull]
        string PropertyName,
        [DispatchWrapper]
        [In]
        [NotNull]
        string PropertyNameToAssign
    );

    int AssignSessionObject(
        [DispatchWrapper]
        [In]
        [NotNull]
        string CollectionKey,
        [DispatchWrapper]
        [In]
        [NotNull]
        string ObjectPropertyName,
        [DispatchWrapper]
        [In]
        [NotNull]
        string ObjectPropertyNameToAssign
    );

    /// <summary>
    /// The two property-name parameters are typed object, while IComWrapper passes them as strings.
    /// </summary>
    [return: AllowNull]
    object CreateCOMObject(
        [DispatchWrapper]
        [In]
        [AllowNull]
        string ProgId,
        [DispatchWrapper]
        [In]
        [AllowNull]
        string CollectionKey,
        [DispatchWrapper]
        [In]
        [AllowNull]
        object ActiveInterfacePropertyName,
        [DispatchWrapper]
        [In]
        [AllowNull]
        object ConnectionPropertyName
    );

    int SetNothingInCOMObject(
        [DispatchWrapper]
        [In]
        [NotNull]
        string CollectionKey,
        [DispatchWrapper]
        [In]
        [NotNull]
        string ObjectPropertyName
    );

    int SetObjectInCOMObject(
        [DispatchWrapper]
        [In]
        [NotNull]
        string CollectionKey,
        [DispatchWrapper]
        [In]
        [NotNull]
        string ObjectPropertyName,
        [DispatchWrapper]
        [In]
        [NotNull]
        object ObjectPropertyValue
    );

    int ReleaseCOMObject(
        [DispatchWrapper]
        [In]
        [NotNull]
        string CollectionKey
    );

    /// <summary>
    /// Answers the message from inside the COM session (a test of the session).
    /// </summary>
    string COMEcho([In] string Message);

    /// <summary>
    /// Keeps the COM session busy for the given milliseconds (a test of the session).
    /// </summary>
    void COMSleep(Int32 Milliseconds);
}

/// <summary>
/// The type of value ExecuteSBUSAction returns. IsError, Message and ActionResult are set by the
/// COM side.
/// </summary>
[ComProgId("FWBO_COMWRAPPER.CLSFW_SBUSACTIONRET")]
public interface ISBUSActionResult
{
    Boolean IsError { get; [param: In] set; }
    [return: AllowNull]
    String Message { [return: AllowNull] get; [param: In, AllowNull] set; }
    [return: AllowNull]
    String ActionResult { [return: AllowNull] get; [param: In, AllowNull] set; }
}

/// <summary>
/// The first value names the COM wrapper class. AdoDBConnectionValue holds the same string as
/// IConnection's attribute.
/// </summary>
public static class ProgIdConstants
{
    public const string CLSFW_ComWrapperValue = "FWBO_COMWRAPPER.CLSFW_COMWRAPPER";
    public const string AdoDBConnectionValue = "ADODB.Connection";
    public const string AdoDBRecordsetValue = "ADODB.Recordset";
}

/// <summary>
/// Fixed names of objects held by the COM session.
/// </summary>
public static class SessionObjectNames
{
    public const string DittaCorrente = "ClsDittaCorrente";
    public const string ActiveInterface = "ActiveInterface";
    public const string Connection = "Connection";
}

public static class SessionPropertyNames
{
    public const string ConnectionString = "ConnectionString";
}

/// <summary>
/// These values cross the COM boundary as plain ints, so each number must stay exactly as declared.
/// </summary>
public enum VbMsgBoxResult : int
{
    vbOk = 1,
    vbCancel = 2,
    vbAbort = 3,
    vbRetry = 4,
    vbIgnore = 5,
    vbYes = 6,
    vbNo = 7
}

/// <summary>
/// The members are declared out of numeric order. Only the values matter to COM, for example
/// adOpenForwardOnly = 0.
/// </summary>
public enum CursorTypeEnum : int
{
    adOpenDynamic = 2,
    adOpenForwardOnly = 0,
    adOpenKeyset = 1,
    adOpenStatic = 3,
}

public enum LockTypeEnum : int
{
    adLockBatchOptimistic = 4,
    adLockOptimistic = 3,
    adLockPessimistic = 2,
    adLockReadOnly = 1,
}

/// <summary>
/// adUseClientBatch and adUseClient share the value 3. Converting 3 back to a name can therefore
/// yield either name, so compare by value rather than by name.
/// </summary>
public enum CursorLocationEnum : int
{
    adUseNone = 1,
    adUseServer = 2,
    adUseClient = 3,
    adUseClientBatch = 3,
}

/// <summary>
/// adEditNone = 0 means no edit is pending. The other values each mark one kind of edit.
/// </summary>
public enum EditModeEnum : int
{
    adEditAdd = 2,
    adEditDelete = 4,
    adEditInProgress = 1,
    adEditNone = 0,
}
