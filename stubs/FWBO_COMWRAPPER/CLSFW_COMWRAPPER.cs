// Stand-in for the VB6 COM server FWBO_COMWRAPPER, the bridge from the .NET framework to the VB6
// business layer (the host program, which is not rebuilt). Found by its ProgIds
// (FWBO_COMWRAPPER.CLSFW_COMWRAPPER / .CLSFW_SBUSACTIONRET). Written from its callers in 137
// (IVB6ComWrapper, ISBUSActionResult, ComWrapperAppConfigInfo): one COM session with its company
// (global object Gcls_DittaCorrente), its ADO connection and a dictionary of COM objects created by
// ProgId, whose properties are assigned from the session. The VB6 business actions (SBUS) are not
// there: ExecuteSBUSAction answers with an error.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace FWBO_COMWRAPPER
{
    /// <summary>
    /// The session's company (VB6 class CLSFW_DITTA).
    /// </summary>
    public class CLSFW_DITTA
    {
        public decimal CodDitta { get; set; }
    }

    /// <summary>
    /// Stand-in for the licence server's global object Gcls_LICENZE: it always refuses, so no
    /// special licence is ever "VALIDA" here.
    /// </summary>
    public class CLSFW_LICENZE
    {
        public string ControllaLicenzeSpeciali(string TipoLicenza)
        {
            return "NON VALIDA";
        }
    }

    [ProgId("FWBO_COMWRAPPER.CLSFW_SBUSACTIONRET")]
    public class CLSFW_SBUSACTIONRET
    {
        public bool IsError { get; set; }
        public string Message { get; set; }
        public string ActionResult { get; set; }
    }

    [ProgId("FWBO_COMWRAPPER.CLSFW_COMWRAPPER")]
    public class CLSFW_COMWRAPPER : IDisposable
    {
        /// <summary>Result codes: 0 success, the others an error.</summary>
        public const int Ok = 0;
        public const int ErrNotInitialized = 1;
        public const int ErrArguments = 2;
        public const int ErrKeyNotFound = 3;
        public const int ErrProperty = 4;

        private readonly Dictionary<string, object> _objects = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        private readonly Dictionary<string, object> _sessionObjects = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        private bool _initialized;

        public string ConnectionString { get; private set; }

        public string ApplicationUsername { get; private set; }

        /// <summary>
        /// Opens the COM session: the company and the ADO connection to the given database.
        /// </summary>
        public int Initialize(string Server, string DbName, string UserId, string Password, string ApplicationName,
            string ApplicationUsername, string ApplicationPassword, long CodiceDitta)
        {
            if (String.IsNullOrEmpty(Server) || String.IsNullOrEmpty(DbName) || String.IsNullOrEmpty(UserId)
                || String.IsNullOrEmpty(ApplicationUsername))
            {
                return ErrArguments;
            }

            ConnectionString = $"Provider=SQLOLEDB;Data Source={Server};Initial Catalog={DbName};User ID={UserId};Password={Password};Application Name={ApplicationName}";
            this.ApplicationUsername = ApplicationUsername;

            var connection = Interaction.CreateObject("ADODB.Connection");
            NewLateBinding.LateSet(connection, null, "ConnectionString", new object[] { ConnectionString }, null, null);

            _sessionObjects["ClsDittaCorrente"] = new CLSFW_DITTA { CodDitta = CodiceDitta };
            _sessionObjects["Connection"] = connection;
            _sessionObjects["ActiveInterface"] = this;
            _initialized = true;
            return Ok;
        }

        public int Terminate()
        {
            if (!_initialized) return ErrNotInitialized;
            _objects.Clear();
            _sessionObjects.Clear();
            _initialized = false;
            return Ok;
        }

        /// <summary>
        /// The session's globals: Gcls_DittaCorrente (the company) and Gcls_LICENZE (the licence
        /// stand-in, which refuses every licence); null for any other name.
        /// </summary>
        public object GetGlobalObject(string GlobalName)
        {
            if (_initialized && String.Equals(GlobalName, "Gcls_DittaCorrente", StringComparison.OrdinalIgnoreCase))
            {
                return _sessionObjects["ClsDittaCorrente"];
            }
            if (_initialized && String.Equals(GlobalName, "Gcls_LICENZE", StringComparison.OrdinalIgnoreCase))
            {
                return new CLSFW_LICENZE();
            }
            return null;
        }

        public CLSFW_SBUSACTIONRET ExecuteSBUSAction(int ActionCode, string Param)
        {
            return new CLSFW_SBUSACTIONRET
            {
                IsError = true,
                Message = $"SBUS action {ActionCode} is not available (VB6 business layer not present)",
            };
        }

        /// <summary>
        /// Answers the message, as the session's echo test does.
        /// </summary>
        public string COMEcho(string Message)
        {
            return Message;
        }

        /// <summary>
        /// Holds the calling thread for the milliseconds, as the session's sleep test does.
        /// </summary>
        public void COMSleep(int Milliseconds)
        {
            System.Threading.Thread.Sleep(Math.Max(0, Milliseconds));
        }

        public object GetCOMObject(string CollectionKey)
        {
            return CollectionKey != null && _objects.TryGetValue(CollectionKey, out var value) ? value : null;
        }

        /// <summary>
        /// Creates the class of the ProgId, hands it the session's active interface and connection in
        /// the named properties (when given) and keeps it under the key.
        /// </summary>
        public object CreateCOMObject(string ProgId, string CollectionKey, object ActiveInterfacePropertyName, object ConnectionPropertyName)
        {
            if (!_initialized || String.IsNullOrEmpty(ProgId) || String.IsNullOrEmpty(CollectionKey)) return null;

            var instance = Interaction.CreateObject(ProgId);
            if (!String.IsNullOrEmpty(ActiveInterfacePropertyName as string))
            {
                NewLateBinding.LateSet(instance, null, (string)ActiveInterfacePropertyName, new[] { _sessionObjects["ActiveInterface"] }, null, null);
            }
            if (!String.IsNullOrEmpty(ConnectionPropertyName as string))
            {
                NewLateBinding.LateSet(instance, null, (string)ConnectionPropertyName, new[] { _sessionObjects["Connection"] }, null, null);
            }
            _objects[CollectionKey] = instance;
            return instance;
        }

        /// <summary>
        /// Copies a session property (ConnectionString, ApplicationUsername) into a property of the object.
        /// </summary>
        public int AssignSessionProperty(string CollectionKey, string PropertyName, string PropertyNameToAssign)
        {
            var property = GetType().GetProperty(PropertyName ?? "");
            if (property == null) return ErrArguments;
            return Assign(CollectionKey, PropertyNameToAssign, property.GetValue(this));
        }

        /// <summary>
        /// Puts a session object (ClsDittaCorrente, Connection, ActiveInterface) in a property of the object.
        /// </summary>
        public int AssignSessionObject(string CollectionKey, string ObjectPropertyName, string ObjectPropertyNameToAssign)
        {
            if (ObjectPropertyName == null || !_sessionObjects.TryGetValue(ObjectPropertyName, out var value)) return ErrArguments;
            return Assign(CollectionKey, ObjectPropertyNameToAssign, value);
        }

        public int SetNothingInCOMObject(string CollectionKey, string ObjectPropertyName)
        {
            return Assign(CollectionKey, ObjectPropertyName, null);
        }

        public int SetObjectInCOMObject(string CollectionKey, string ObjectPropertyName, object ObjectPropertyValue)
        {
            return Assign(CollectionKey, ObjectPropertyName, ObjectPropertyValue);
        }

        public int ReleaseCOMObject(string CollectionKey)
        {
            if (CollectionKey == null || !_objects.Remove(CollectionKey)) return ErrKeyNotFound;
            return Ok;
        }

        private int Assign(string key, string propertyName, object value)
        {
            if (!_initialized) return ErrNotInitialized;
            if (key == null || !_objects.TryGetValue(key, out var target)) return ErrKeyNotFound;
            try
            {
                NewLateBinding.LateSet(target, null, propertyName, new[] { value }, null, null);
                return Ok;
            }
            catch (Exception)
            {
                return ErrProperty;
            }
        }

        public void Dispose()
        {
            _objects.Clear();
            _sessionObjects.Clear();
        }
    }
}
