// Stand-in for the coclasses of the VB6 COM servers FWBO_LibSrv (CLSFW_Global, CLSFW_LibConnect) and
// CALNELIN_ANAGDITTA (CLSCO_DITTABASE): the ERP's global object of a session, which the service bus (049)
// is initialized with. It carries the session's database connection (OLE DB and SqlClient connection
// strings) and its current company. The ERP's programs (ExecDllByIdVoceTS) are the host program, which is
// not rebuilt: starting one fails with an error that the service bus records on the request.
using System;
using System.Data.SqlClient;
using System.Runtime.InteropServices;
using FWBO_LibSrv;

namespace FWBO_LibSrv
{
    public class CLSFW_LibConnectClass : CLSFW_LibConnect
    {
        public CLSFW_LibConnectClass(string server, string database, string user, string password)
        {
            var builder = new SqlConnectionStringBuilder
            {
                DataSource = server,
                InitialCatalog = database,
                UserID = user,
                Password = password,
            };
            GetExtendedPropertiesNET = builder.ConnectionString;
            GetExtendedProperties = "Provider=SQLOLEDB;" + builder.ConnectionString;
        }

        public string GetExtendedProperties { get; }

        public string GetExtendedPropertiesNET { get; }
    }

    public class CLSFW_GlobalClass : CLSFW_Global
    {
        private Cinterface _callInterface;
        private Cinterface _activeInterface;

        public CALNELIN_ANAGDITTA.CLSCO_DITTABASE Gcls_DittaCorrente { get; set; }

        public CLSFW_LibConnect Gcls_LibConnect { get; set; }

        public Cinterface CallInterface { set { _callInterface = value; } }

        public Cinterface ActiveInterface { set { _activeInterface = value; } }

        void CLSFW_Global.set_CallInterface(ref Cinterface value)
        {
            _callInterface = value;
        }

        void CLSFW_Global.set_ActiveInterface(ref Cinterface value)
        {
            _activeInterface = value;
        }

        public object ExecDllByIdVoceTS(ref bool CreateInstance, int PvarIdVoceTS, bool InWindowModal, Mode InProgramMode,
            WindowState InWindowState, int InLeft, int InTop, bool RichiestaDitta, bool ShowMethod = true, bool AskDitta = true)
        {
            throw new NotSupportedException("Programma " + PvarIdVoceTS + " non disponibile: l'ERP non fa parte di questa installazione");
        }

        public object ExecDllByIdVoceTSWithParam(ref bool CreateInstance, int PvarIdVoceTS, bool InWindowModal, Mode InProgramMode,
            WindowState InWindowState, int InLeft, int InTop, bool RichiestaDitta, bool ShowMethod = true, bool AskDitta = true, string Param = "")
        {
            throw new NotSupportedException("Programma " + PvarIdVoceTS + " non disponibile: l'ERP non fa parte di questa installazione");
        }
    }
}

namespace CALNELIN_ANAGDITTA
{
    public class CLSCO_DITTABASEClass : CLSCO_DITTABASE
    {
        public int CodDitta { get; set; }

        int CLSCO_DITTABASE.get_CodDitta()
        {
            return CodDitta;
        }
    }
}
