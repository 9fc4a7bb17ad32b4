/*
 * Carries one service-bus exchange between a requester and a configured action, keyed by a GUID
 * token and exposed to COM callers. ServiceRequest sets the action id, loads its configuration
 * through GetSessionInfo and hands off to SendStoreServiceRequest. That method either runs the
 * action at once (opening a menu entry, or creating a COM or managed business object that receives
 * this session) or, for non-real-time actions, writes a row to SB04_CODAREQUEST. LoadByToken and
 * executeServiceDeferred later rebuild and run a queued row. Datasets stay in memory or, when
 * deferred, are stored through a DAL object named by the dataset and read back by the same token.
 * The shared SqlConnection is opened and closed around each command, and several public methods
 * report failures through ErrorCode and ErrorDescription instead of throwing.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Runtime.InteropServices;
using FWBO_LibSrv;
using Newtonsoft.Json.Linq;
using Microsoft.VisualBasic;
using System.Reflection;
using System.Linq;

namespace QUARINIA
{
    /// <summary>
    /// COM clients get CLSFW_SBSession as the default interface, and business objects receive this
    /// session through it; the explicit _CLSFW_SBSession.ActionID further down serves the second
    /// interface.
    /// </summary>
    [ComVisible(true), Guid("ddb976bd-fe29-44d5-a163-e7780a4bb897"), ComDefaultInterface(typeof(FWBO_LibSrv.CLSFW_SBSession))]
    public class ClsSbSession : FWBO_LibSrv.CLSFW_SBSession, FWBO_LibSrv._CLSFW_SBSession, IDisposable
    {
        /// <summary>
        /// Source of ClasseGlobale, which supplies the current company code and the module
        /// launcher; internalTerminate sets it to null, so ClasseGlobale and every SQL-building
        /// method that reads the company code fail after Terminate or Dispose.
        /// </summary>
        internal ClsServiceBus ServiceBus;
        
        /// <summary>
        /// Connection passed in by the creator; OpenConnection and CloseConnection open and close
        /// it around each command, but this class never disposes it.
        /// </summary>
        private SqlConnection Gcon_Connect;

        /// <summary>
        /// GUID string created in the constructor and replaced by LoadByToken; it keys the
        /// SB04_CODAREQUEST row and is given to every DAL so stored datasets can be found again.
        /// </summary>
        public string ProcessToken { get; internal set; }
        /// <summary>
        /// Typed as object for COM, but the constructor stores a ClsSbPropertiesSession;
        /// GetSessionInfo casts it to fill ConnectionStringDAL and IsRealTime, and each DAL created
        /// here receives it.
        /// </summary>
        public object PropertiesSession { get; internal set; } // ClsSbPropertiesSession
        public string ActionCode { get; internal set; }

        /// <summary>
        /// Request dataset kept in memory when the action runs in real time; GetDataSource returns
        /// it in preference to reloading through the DAL.
        /// </summary>
        private IServiceBusDs Data { get; set; }
        /// <summary>
        /// Response dataset kept in memory for real-time responses; ReceiveServiceResponse prefers
        /// it over the DAL and DeleteDataP clears it unless only the request is deleted.
        /// </summary>
        private IServiceBusDs DataResponse { get; set; }
        /// <summary>
        /// Response text, set by a real-time SendServiceResponse or read from SB04_RESPONSE by
        /// LoadByToken when the stored state is executed.
        /// </summary>
        private string Response;
        /// <summary>
        /// Action kind read from SB01_INDTIPO (or set directly by AvviaGestioneCollegata); it picks
        /// the branch of the switch in SendStoreServiceRequest.
        /// </summary>
        private SBServiceRequestType TipoAzione;
        /// <summary>
        /// Integer mirror of the request state, reset to 0 at the start of each
        /// SendStoreServiceRequest.
        /// </summary>
        private int SessionStatus;
        
        /// <summary>
        /// Last payload raised through the DataTransfer event of a module launched by ExecDll;
        /// AvviaGestioneCollegata clears it before the launch and returns it afterwards.
        /// </summary>
        private object DataTransferObj { get; set; }

        /// <summary>
        /// Values set in this class: 0 no error, 1 caught exception, 2 business object class
        /// missing, 3 service not found, 4 required parameters missing.
        /// </summary>
        public int ErrorCode { get; internal set; }
        public string ErrorDescription { get; internal set; }

        public CLSFW_Global ClasseGlobale
        {
            get { return ServiceBus.ClasseGlobale; }
        }

        /// <summary>
        /// Written into SB04_ID_SB05; -1 is stored as SQL null, and LoadByToken turns a null back
        /// into 0.
        /// </summary>
        private int RequesterID { get; set; }
        private int pActionID { get; set; }

        /// <summary>
        /// Parsed JSON parameters given to business objects, read by them through GetParameterLine;
        /// set by the business-object branches and by LoadByToken.
        /// </summary>
        private JObject CommandLine { get; set; }

        private string DSNameRequest { get; set; }
        /// <summary>
        /// Business object name from SB01_CLASSEBO: a ProgID for the COM branch, or
        /// "Assembly.Class" for the managed branch; empty means no class is configured.
        /// </summary>
        private string clsBusinessObject = "";
        /// <summary>
        /// From SB01_FLGAUTODELETEDATA; when set, a successful business-object run deletes the
        /// stored request data but keeps the response and the queue row.
        /// </summary>
        private bool AutoDeleteData = false;
        /// <summary>
        /// Starts true and is overwritten only when SB06_REALTIME is not null; false makes
        /// SendStoreServiceRequest persist datasets through the DAL and queue the request instead
        /// of executing it.
        /// </summary>
        private bool RealTime = true;

        /// <summary>
        /// DAL class name taken from the request dataset's ClasseDAL in GetSessionInfo; used to
        /// resume or delete the stored request data.
        /// </summary>
        private string ClasseDALRequest { get; set; }

        private string DSNameResponse { get; set; }

        /// <summary>
        /// DAL class name taken from the response dataset's ClasseDAL; used by
        /// ReceiveServiceResponse and DeleteDataP.
        /// </summary>
        private string ClasseDALResponse { get; set; }

        public int ActionID { get { return pActionID; } }

        /// <summary>
        /// Kept across calls: once GetSessionInfo sets SBServiceNotFound, every
        /// SendStoreServiceRequest returns early until a later GetSessionInfo finds the action.
        /// </summary>
        public SBServiceRequestExit ServiceRequestStatus {get; set;}

        /// <summary>
        /// Signature matches CalledProgram_OnDataTransfer so ExecDll can attach it to a launched
        /// module's DataTransfer event.
        /// </summary>
        private delegate void OnDataTrasfer(object data);
       
        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="conn"></param>
        /// <param name="sb"></param>
        internal ClsSbSession(SqlConnection conn, ClsServiceBus sb)
        {
            Gcon_Connect = conn;
            ServiceBus = sb;
            // Empty strings rather than null, because the rest of the class tests these names with
            // != "".
            DSNameRequest = "";
            ClasseDALRequest = "";
            DSNameResponse = "";
            ClasseDALResponse = "";

            this.PropertiesSession = new ClsSbPropertiesSession();
            // A new token per session, so two sessions never share queue rows or stored datasets.
            ProcessToken = Guid.NewGuid().ToString();
            RequesterID = 0;
            this.pActionID = 0;
            ActionCode = "";
        }

        #region IDisposable Support
        /// <summary>
        /// Metodo dispose.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            // No finalizer is declared here; Dispose only runs the managed cleanup once.
            GC.SuppressFinalize(this);
        }
        private bool disposed = false;
        /// <summary>
        /// Dispose dell'oggetto.
        /// </summary>
        /// <param name="disposing"></param>
        private void Dispose(bool disposing)
        {
            // The disposed flag turns a second Dispose into a no-op.
            if (!disposed)
            {
                if (disposing)
                {
                    // internalTerminate only drops references; the connection stays with whoever
                    // supplied it.
                    internalTerminate();
                }
                disposed = true;
            }
        }
        #endregion

        /// <summary>
        /// Metodo privato per la chiusura connessione.
        /// </summary>
        private void internalTerminate()
        {
            // After these assignments, any method that uses the connection, ServiceBus or the
            // properties session throws NullReferenceException.
            this.Gcon_Connect = null;
            this.ServiceBus = null;
            this.PropertiesSession = null;
        }

        /// <summary>
        /// Pulisce gli errori.
        /// </summary>
        private void clearError()
        {
            ErrorCode = 0;
            ErrorDescription = "";
        }

        #region private void SendData
        /// <summary>
        /// Metodo privato per l'invio dati
        /// </summary>
        /// <param name="DS"></param>
        /// <param name="isResponse"></param>
        /// <param name="PersistData"></param>
        /// <returns></returns>
        private bool SendData(IServiceBusDs DS, bool isResponse, 
            bool PersistData)
        {
            IServiceBusDal strClasseDAL = null;
            string strClasseDS;
            // The dataset is stamped with the session token so the DAL stores it under the same
            // key used by the queue row.
            DS.Token = ProcessToken;
            // Callers pass !RealTime here, so deferred actions write the dataset to storage while
            // real-time ones keep it in the Data or DataResponse fields.
            if (PersistData)
            {
                strClasseDS = DS.ClasseDAL;
                if (strClasseDS != "")
                {
                    try
                    {
                        // The DAL name is tried first as a COM ProgID; if that fails it is treated
                        // as a .NET type name and created through reflection.
                        strClasseDAL = (IServiceBusDal)Interaction.CreateObject(strClasseDS);
                    }
                    catch (Exception)
                    {
                        strClasseDAL = (IServiceBusDal)Activator.CreateInstance(System.Type.GetType(strClasseDS));
                    }
                }
                // An empty ClasseDAL leaves strClasseDAL null, so nothing is stored and the method
                // still reports success.
                if (strClasseDAL != null)
                {
                    strClasseDAL.PropertiesSession = this.PropertiesSession;
                    strClasseDAL.Token = ProcessToken;
                    strClasseDS = strClasseDAL.SendData(DS);
                }
            }
            else 
            {
                if (isResponse) DataResponse = DS;
                else  Data = DS;
            }

            strClasseDAL = null;
            // Returns true on every path that does not throw; creation or DAL errors surface only
            // as exceptions to the caller.
            return true;
        }
        #endregion

        /// <summary>
        /// Metodo per rileggere il datasource della chiamata
        /// </summary>
        /// <returns></returns>
        public object GetDataSource()
        {
            IServiceBusDal strClasseDAL = null;
            IServiceBusDs DSRisp = null;
            try
            {
                clearError();
                // Data is set only in real-time mode; otherwise the request dataset is reloaded
                // from storage by token.
                if (Data != null) DSRisp = Data;
                else
                {
                    if (ClasseDALRequest != "")
                    {
                        strClasseDAL = (IServiceBusDal)Interaction.CreateObject(ClasseDALRequest);
                    }
                    // No request DAL configured means there is nothing to reload, so null is
                    // returned without setting an error.
                    if (strClasseDAL == null) return null;
                    strClasseDAL.PropertiesSession = this.PropertiesSession;
                    strClasseDAL.Token = ProcessToken;
                    // The DAL uses the Token and PropertiesSession assigned just above to locate
                    // the stored dataset.
                    DSRisp = strClasseDAL.ResumeData();
                    strClasseDAL = null;
                }
            }
            catch (System.Exception ex)
            {
                ErrorCode = 1;
                this.ErrorDescription = "CLSFW_SBSession GetDataSource: " + ex.Message;
                return null;
            }
            return DSRisp;
        }       

        /// <summary>
        /// METODO ExecMenuEntry  
        /// </summary>
        /// <param name="IdVoceTS"></param>
        /// <param name="VoceTSOption"></param>
        /// <returns></returns>
        private bool ExecMenuEntryWithOption(int idVoceTS, bool isModal, string VoceTSOption = "")
        {
            // An empty option opens the menu entry plainly; any other value is trimmed and passed
            // as the entry's parameter.
            if (VoceTSOption == "")
                ExecDll(ExecDllType.ExecDllByIdVoceTS, idVoceTS, isModal, "", "", this, null);
            else
                ExecDll(ExecDllType.ExecDllByIdVoceTSWithParam, idVoceTS, isModal, VoceTSOption.Trim(), "",
                    this, null);
            return true;
        }

        #region Exec Entry with params
        /// <summary>
        /// Looks up the module class for a menu entry in FW50_MODMENU, turns the remaining JSON
        /// parameters into a property collection and launches it through ExecDll; returns false
        /// when the entry is not found.
        /// </summary>
        private bool ExecMenuEntry(int IdVoceTS, string StrParams)
        {
            string NomeDLL;
            ICollectionParams Params = new CollectionParams();

            // Stays modal when StrParams is empty.
            bool isModal = true;

            //Open connection
            OpenConnection();
            // IdVoceTS is an int, so the concatenated text is always a number.
            using (SqlCommand cmd = new SqlCommand("SELECT FW50_NOME, FW50_DESCR " +
                "FROM FW50_MODMENU WHERE FW50_IDVOCETS = " + IdVoceTS, Gcon_Connect))
            {
                using (SqlDataReader dr = cmd.ExecuteReader())
                {
                    if (!dr.Read())
                    {
                        dr.Close();
                        return false;
                    }
                    NomeDLL = dr.GetString(0);
                }
            }
            if (StrParams != "")
            {
                // Only the exact value "0" makes the launch non-modal; a missing FLGMODAL gives ""
                // from GetValue and stays modal.
                isModal = GetValue(StrParams, "FLGMODAL") != "0";
                // The control keys are removed so that only properties meant for the launched
                // module remain.
                StrParams = RemoveParameter(RemoveParameter(RemoveParameter(StrParams, "FLGMODAL"), "IDVOCETS"), "OPTION");
                //Compatibilità vecchia allegati
                if (NomeDLL != null && NomeDLL.Trim().ToUpper() == "FWUO_ALYANTEPH.CLSFW_ALYANTEPH")
                    StrParams = "{ Parametri: " + StrParams + " }";
                // Each top-level property becomes one name and string value; for example
                // {"Cliente":"12"} gives Cliente = "12", and an object value becomes its JSON
                // text. This local hides the CommandLine field, which is left unchanged.
                JObject CommandLine = JObject.Parse(StrParams);
                foreach (JProperty A in CommandLine.Properties())
                    Params.Add(A.Name, CommandLine[A.Name].ToString());
                CommandLine = null;
            }

            CloseConnection();
            // The menu-entry id is still passed so the launcher opens the entry with the prepared
            // module object set as the called interface.
            ExecDll(ExecDllType.ExecDll, IdVoceTS, isModal, "", NomeDLL, this, Params);
            return true;
        }
        #endregion

        #region Private event definition
        /// <summary>
        /// Public so the launched module's event can reach it; each raise replaces the previously
        /// stored payload.
        /// </summary>
        public void CalledProgram_OnDataTransfer(Object data)
        {
            DataTransferObj = data;
        }
        #endregion

        /// <summary>
        /// Writes the queue row: a response updates the existing row by token to the executed
        /// state, while a request inserts a new deferred row with action, requester and current
        /// company.
        /// </summary>
        private SBServiceRequestExit StoreServiceRequest(bool IsResponse, string StrParams = "")
        {
            //Impostazioni
            this.clearError();
            string StrSQL;

            SBServiceRequestExit resState;
            if (IsResponse)
            {
                resState = SBServiceRequestExit.SBActionExecuted;
                StrSQL = "UPDATE SB04_CODAREQUEST SET SB04_RESPONSE = @Params, SB04_STATE = " + (short)resState +
                    " WHERE SB04_TOKEN = @Token";
            }else
            {
                resState = SBServiceRequestExit.SBActionDeferred;
                StrSQL = "INSERT INTO SB04_CODAREQUEST(SB04_IDAZIONE_SB01, SB04_COMMAND, SB04_TOKEN, SB04_DATAINS, " +
                    "SB04_ID_SB05, SB04_STATE, SB04_DITTA_CG18) " +
                    "VALUES(" + this.pActionID + ",@Params,@Token," +
                    " GETDATE()," + (this.RequesterID == -1 ? "null" : this.RequesterID.ToString()) +
                    ", " + ((short)resState) + "," + ServiceBus.ClasseGlobale.Gcls_DittaCorrente.get_CodDitta() + ")";
            }

             OpenConnection();

             using (SqlCommand cmd = new SqlCommand(StrSQL, this.Gcon_Connect))
             {
                 // The parameter text is bound as a SQL parameter and never concatenated, so
                 // quotes in the JSON need no escaping.
                 cmd.Parameters.AddWithValue("@Params", StrParams ?? "");
                 cmd.Parameters.AddWithValue("@Token", ProcessToken ?? "");
                 cmd.ExecuteNonQuery();
             }

             CloseConnection();
             // Returns the state it wrote, whatever number of rows the UPDATE matched.
             return resState;
        }

        #region Metodi pubblici
        //Avvia gestione collegata
        public object AvviaGestioneCollegata(int IdVoceTS, string StrParams = "", bool IsModal = true)
        {
            try
            {
                // Cleared so that a payload left from an earlier launch is not returned again.
                DataTransferObj = null;
                TipoAzione = SBServiceRequestType.SBActionTypeExecMenuWithVars;
                // Fixed action id and type; GetSessionInfo is not called, so RealTime keeps its
                // current value (true on a new session) and the launch runs immediately.
                pActionID = 2;
                ActionCode = "EXECDLLOPTION";

                // With StrParams {"A":"x"}, IdVoceTS 15 and IsModal true, the line becomes
                // {"A":"x","IDVOCETS":"15","FLGMODAL":"1","OPTION":" "}; the ExecMenuWithVars
                // branch then reads 15 and ExecMenuEntry strips the three control keys again.
                ServiceRequestStatus = this.SendStoreServiceRequest(false, SetValue(SetValue(SetValue(
                            RemoveParameter(RemoveParameter(StrParams, "IDVOCETS"), "FLGMODAL"),
                            "IDVOCETS", IdVoceTS.ToString()), "FLGMODAL", IsModal ? "1" : "0"),
                            "OPTION", " "));
                SessionStatus = (int)ServiceRequestStatus;
                // Holds whatever the launched module sent through DataTransfer before the launcher
                // call returned, or null if it sent nothing.
                return DataTransferObj;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Metodo per assegnazione di una richiesta di servizio.
        /// </summary>
        /// <param name="ActionID"></param>
        /// <param name="StrParams"></param>
        /// <param name="ds"></param>
        /// <param name="RequesterID"></param>
        /// <returns></returns>
        public SBServiceRequestExit ServiceRequest(int ActionID, string StrParams = "", 
            object ds = null, int RequesterID = 0)
        {
            try
            {
                // The action id must be set before GetSessionInfo, which reads SB01_AZIONI by
                // pActionID.
                pActionID = ActionID;
                this.RequesterID = RequesterID;
                GetSessionInfo();
                // A ds that is not an IServiceBusDs makes the cast throw, which the catch reports
                // as an error with status SBActionError.
                return this.SendStoreServiceRequest(false, StrParams, (IServiceBusDs)ds);
             }
            catch (System.Exception ex)
            {
                this.ErrorCode = 1;
                this.ErrorDescription = "CLSFW_SBSession ResumeServiceRequest: " + ex.Message;
                return SBServiceRequestExit.SBActionError;
             }
        }

        /// <summary>
        /// Metodo per invio di una risposta ad una richiesta.
        /// </summary>
        /// <param name="StrParams"></param>
        /// <param name="ds"></param>
        /// <returns></returns>
        public bool SendServiceResponse(string StrParams = "", object ds = null)
        {
            try
            {
                // Both real-time handling and the deferred UPDATE yield SBActionExecuted, so true
                // means the response was accepted in either mode.
                return this.SendStoreServiceRequest(true, StrParams, (IServiceBusDs)ds) 
                    == SBServiceRequestExit.SBActionExecuted;
            }
            catch (Exception ex)
            {
                ErrorCode = 1;
                ErrorDescription = "CLSFW_SBSession SendServiceResponse: " + ex.Message;
                return false;
            }
        }

        //Metodo SendStorecServiceRequest
        private SBServiceRequestExit SendStoreServiceRequest(bool IsResponse, string StrParams = "", 
            IServiceBusDs ds = null, bool NotStore = false)
        {
            // Status and error are reset here, but ServiceRequestStatus is not, so a branch that
            // does not assign it returns the value it had before.
            SessionStatus = 0;
            ErrorCode = 0;
            ErrorDescription = "";

            // NotStore is true when executeServiceDeferred replays a queued request whose data is
            // already in storage.
            if (ds != null && !NotStore)
            {
                this.SendData(ds, IsResponse, !RealTime);
            }

            // Set by GetSessionInfo when the action id had no configuration row for the current
            // company.
            if (ServiceRequestStatus == SBServiceRequestExit.SBServiceNotFound)
            {
                ErrorCode = 3;
                ErrorDescription = "CLSFW_SBSession: servizio non trovato";
                return ServiceRequestStatus; //non fa nulla perchè non c'è nulla da fare!
            }

            // Deferred mode: only the queue row is written and the action is not executed now.
            if (!RealTime && !NotStore)
            {
                return StoreServiceRequest(IsResponse, StrParams);
            }

            if (IsResponse)
            {
                Response = StrParams;
                DataResponse = ds;
                ServiceRequestStatus = SBServiceRequestExit.SBActionExecuted;
            }
            else
            {
                // Action types that match no case leave the status as it was.
                switch (this.TipoAzione)
                {
                    //Gestione su azioni in real time
                    case SBServiceRequestType.SBActionTypeExecMenu:
                        if (StrParams == "")
                        {
                            this.ErrorCode = 4;
                            this.ErrorDescription = "CLSFW_SBSession: parametri obbligatori";
                            return SBServiceRequestExit.SBServiceParamsNedeed;
                        }
                        // A missing IDVOCETS gives "" and int.Parse throws FormatException to the
                        // caller; here FLGMODAL must be exactly "1" for a modal launch, unlike
                        // ExecMenuEntry where anything but "0" is modal.
                        ExecMenuEntryWithOption(int.Parse(this.GetValue(StrParams, "IDVOCETS")),
                            this.GetValue(StrParams, "FLGMODAL") == "1", "");
                        ServiceRequestStatus = SBServiceRequestExit.SBActionExecuted;
                        break;
                    case SBServiceRequestType.SBActionTypeExecMenuWithParams:
                        if (StrParams == "")
                        {
                            this.ServiceRequestStatus = SBServiceRequestExit.SBServiceParamsNedeed;
                            this.ErrorCode = 4;
                            this.ErrorDescription = "CLSFW_SBSession: parametri obbligatori";
                            return this.ServiceRequestStatus;
                        }
                        ExecMenuEntryWithOption(int.Parse(this.GetValue(StrParams, "IDVOCETS")),
                            this.GetValue(StrParams, "FLGMODAL") == "1", 
                            this.GetValue(StrParams, "OPTION"));
                        // This branch sets SessionStatus and marks ServiceRequestStatus as
                        // executed.
                        SessionStatus = 4;
                        ServiceRequestStatus = SBServiceRequestExit.SBActionExecuted;
                        break;
                    case SBServiceRequestType.SBActionTypeExecMenuWithVars:
                        if (StrParams == "")
                        {
                            this.ErrorCode = 4;
                            this.ErrorDescription = "CLSFW_SBSession: parametri obbligatori";
                            this.ServiceRequestStatus = SBServiceRequestExit.SBServiceParamsNedeed;
                            return this.ServiceRequestStatus;
                        }
                        // IDVOCETS is removed before the call, so ExecMenuEntry receives only
                        // FLGMODAL, OPTION and the module's own properties.
                        ExecMenuEntry(int.Parse(this.GetValue(StrParams, "IDVOCETS")), 
                            this.RemoveParameter(StrParams, "IDVOCETS"));
                        ServiceRequestStatus = SBServiceRequestExit.SBActionExecuted;
                        break;

                    case SBServiceRequestType.SBActionTypeInstanceBO:

                        // COM business object: it receives this session, runs StartProcess and is
                        // terminated; the status becomes executed only when StartProcess returns
                        // true.
                        if (this.clsBusinessObject != "")
                        {
                            IServiceBusBo oBO;
                            oBO = (IServiceBusBo)Interaction.CreateObject(this.clsBusinessObject);
                            // Stored before StartProcess so the business object can read it
                            // through GetParameterLine; empty parameters become {}.
                            this.CommandLine = JObject.Parse(StrParams == "" ? "{}" : StrParams);
                            oBO.Session = this;
                            if (oBO.StartProcess()) ServiceRequestStatus = SBServiceRequestExit.SBActionExecuted;
                            oBO.Terminate();
                            oBO.Session = null;
                            oBO = null;
                            // OnlyRequest is true, so the response data and the SB04 row survive
                            // for the requester.
                            if (this.AutoDeleteData && this.ServiceRequestStatus == SBServiceRequestExit.SBActionExecuted)
                                DeleteDataP(true);
                        }
                        else
                        {
                            ServiceRequestStatus = SBServiceRequestExit.SBServiceClassNotPresent;
                            ErrorCode = 2;
                            ErrorDescription = "CLSFW_SBSession: Classe BO non presente";
                        }
                        break;

                    case SBServiceRequestType.SBActionTypeInstanceBONet:

                        if (this.clsBusinessObject != "")
                        {
                            this.CommandLine = JObject.Parse(StrParams == "" ? "{}" : StrParams);
                            // Istanza BO in codice managed
                            // Sintassi:
                            // 1 - NomeBO.NomeClasse = BOSampleCS.BOSampleClass
                            // 2 - NomeBO = BOSampleCS
                            Assembly asBO = ResolveAssembly(this.clsBusinessObject.Substring(0, this.clsBusinessObject.LastIndexOf(".")), true);
                            if (asBO != null)
                            {
                                // Created with its public parameterless constructor,
                                // case-sensitive; Session, StartProcess and Terminate are then
                                // bound by name, so the class needs no compile-time reference to
                                // the service-bus interfaces.
                                object o = asBO.CreateInstance(this.clsBusinessObject, false, BindingFlags.CreateInstance, null, new object[0], null, null);
                                System.Type T = o.GetType();
                                PropertyInfo p = T.GetProperty("Session", BindingFlags.Public | BindingFlags.Instance);
                                p.SetValue(o, this, null);
                                MethodInfo m = T.GetMethod("StartProcess", BindingFlags.Public | BindingFlags.Instance);
                                // StartProcess must return bool for this cast; false leaves the
                                // status unchanged.
                                if ((bool)m.Invoke(o, new object[] { })) ServiceRequestStatus = SBServiceRequestExit.SBActionExecuted;
                                m = T.GetMethod("Terminate", BindingFlags.Public | BindingFlags.Instance);
                                m.Invoke(o, new object[] { });
                                o = null;
                                if (this.AutoDeleteData && this.ServiceRequestStatus == SBServiceRequestExit.SBActionExecuted)
                                    DeleteDataP(true);
                            }
                            else
                            {
                                ErrorCode = 2;
                                ErrorDescription = "CLSFW_SBSession: Classe BO non presente";
                                ServiceRequestStatus = SBServiceRequestExit.SBServiceClassNotPresent;
                            }
                        }
                        else
                        {
                            ErrorCode = 2;
                            ErrorDescription = "CLSFW_SBSession: Classe BO non presente";
                            ServiceRequestStatus = SBServiceRequestExit.SBServiceClassNotPresent;
                        }
                        break;
                }
            }
            return this.ServiceRequestStatus;
        }
        #endregion

        private static Assembly ResolveAssembly(string assemblyName, bool throwException = false)
        {
            // Reuses an assembly already loaded in the domain by simple name before trying
            // Assembly.Load.
            Assembly[] assemblys = AppDomain.CurrentDomain.GetAssemblies();
            Assembly result = assemblys.FirstOrDefault(ca => ca.GetName().Name == assemblyName);
            if (result == null)
            {
                try
                {
                    result = Assembly.Load(assemblyName);
                }
                catch
                {
                    // With throwException false a failed load yields null; the caller above passes
                    // true, so load errors reach ServiceRequest's catch.
                    if (throwException) throw;
                }
            }
            return result;
        }

        /// <summary>
        /// Chiude la request cancellando i dati e la colonna di coda
        /// </summary>
        /// <returns></returns>
        public bool CloseRequest()
        {
            // Full cleanup: request data, response data and the SB04 queue row.
            return this.DeleteDataP();
        }

        #region Delete Methods
        /// <summary>
        /// Metodo privato per cancellazione dati in coda / richiesta
        /// </summary>
        /// <param name="OnlyRequest"></param>
        /// <returns></returns>
        private bool DeleteDataP(bool OnlyRequest = false)
        {
            //Variabili
            string strSQL = "";
            bool bReturn = false;
            IServiceBusDal strClasseDAL;

            try
            {
                //Impostazioni
                this.clearError();

                //Cancella request
                if (DSNameRequest != "" && ClasseDALRequest != "")
                {
                    strClasseDAL = (IServiceBusDal)Interaction.CreateObject(ClasseDALRequest);
                    strClasseDAL.PropertiesSession = this.PropertiesSession;
                    strClasseDAL.Token = ProcessToken;
                    strClasseDAL.DeleteData();
                    strClasseDAL = null;
                }

                //Cancella response
                if (!OnlyRequest)
                {
                    if (DSNameResponse != "" && ClasseDALResponse != "")
                    {
                        strClasseDAL = (IServiceBusDal)Interaction.CreateObject(ClasseDALResponse);
                        strClasseDAL.PropertiesSession = this.PropertiesSession;
                        strClasseDAL.Token = ProcessToken;
                        strClasseDAL.DeleteData();
                        strClasseDAL = null;
                    }

                    // The queue row is deleted only in the full cleanup, never when OnlyRequest is
                    // true.
                    strSQL = strSQL + "DELETE FROM SB04_CODAREQUEST WHERE SB04_TOKEN = @Token;";

                     OpenConnection();

                     using (SqlCommand aaa = new SqlCommand(strSQL, this.Gcon_Connect))
                     {
                         aaa.Parameters.AddWithValue("@Token", ProcessToken ?? "");
                         aaa.ExecuteNonQuery();
                         // True only after the queue DELETE ran, so a call with OnlyRequest true
                         // always returns false.
                         bReturn = true;
                     }
                     CloseConnection();
                 }
            }
            catch (System.Exception ex)
            {
                ErrorCode = 1;
                ErrorDescription = "CLSFW_SBSession DeleteData: " + ex.Message;
            }
            // In-memory datasets are cleared even when the deletion above failed.
            Data = null;
            if (!OnlyRequest) DataResponse = null;
            return bReturn;
        }
        #endregion

        public string GetParameterLine()
        {
            // Requires CommandLine to have been set by a business-object branch or by LoadByToken;
            // before that it is null.
            return this.CommandLine.ToString();
        }

        #region Parameter handling
        private string RemoveParameter(string ParameterLine, string Parameter)
        {
            try
            {
                // An empty line is treated as {}, and a removal on text that is not valid JSON
                // returns the input unchanged; a missing key is simply ignored.
                if (ParameterLine == null || ParameterLine == "") ParameterLine = "{}";
                JObject P = JObject.Parse(ParameterLine);
                P.Remove(Parameter);
                return P.ToString();
            }
            catch (System.Exception)
            {
                return ParameterLine;
            }
        }
        #endregion

        #region LoadByToken
        /// <summary>
        /// Carica per token
        /// </summary>
        /// <param name="token"></param>
        /// <returns></returns>
        internal bool LoadByToken(string token)
        {
            // Rebuilds a session from an existing queue row so a deferred request can be run or
            // its response read.
            OpenConnection();
            ProcessToken = token;
            string strSQL = "SELECT SB04_RESPONSE, SB04_STATE, SB04_IDAZIONE_SB01, " +
                "SB04_ID_SB05, SB04_COMMAND FROM " +
                " SB04_CODAREQUEST WHERE SB04_TOKEN = @Token";
            using (SqlCommand aaa = new SqlCommand(strSQL, this.Gcon_Connect))
            {
                aaa.Parameters.AddWithValue("@Token", ProcessToken ?? "");
                using (SqlDataReader stmtr = aaa.ExecuteReader())
                {
                    if (!stmtr.Read()) return false;
                    // SB04_STATE is a smallint holding an SBServiceRequestExit value.
                    ServiceRequestStatus = (SBServiceRequestExit)stmtr.GetInt16(1);
                    // The response text is loaded only for executed rows; for any other state the
                    // status is copied into SessionStatus.
                    if (ServiceRequestStatus == SBServiceRequestExit.SBActionExecuted &&
                        !stmtr.IsDBNull(0)) Response = stmtr.GetString(0);
                    else SessionStatus = (int)ServiceRequestStatus;
                    this.pActionID = stmtr.GetInt32(2);
                    this.RequesterID = (stmtr.IsDBNull(3) ? 0 : stmtr.GetInt32(3));

                    // A null or empty command is treated as {} so GetParameterLine always has a
                    // JSON object after loading.
                    CommandLine = JObject.Parse(stmtr.IsDBNull(4) || stmtr.GetString(4) == "" ? "{}" : stmtr.GetString(4));

                }
            }

            CloseConnection();
            // Action id 0 skips configuration loading, leaving RealTime, dataset names and the
            // business object class at their defaults.
            if (this.pActionID != 0)
                GetSessionInfo();
            return true;
        }
        #endregion

        #region Private methods
        private bool OpenConnection()
        {
            bool _OpenConnection = true;
            try
            {
                clearError();
                // Opens only when the connection is not already open, so nested calls share one
                // open connection.
                if (!(Gcon_Connect.State == ConnectionState.Open)) Gcon_Connect.Open();
            }
            catch (System.Exception ex)
            {
                _OpenConnection = false;
                ErrorCode = 1;
                ErrorDescription = "CLSFW_SBSession OpenConnection: " + ex.Message;
                // The error fields are set first, then rethrown as ArgumentException carrying the
                // same message.
                throw new ArgumentException(ErrorDescription);
            }
            return _OpenConnection;
        }
        private void CloseConnection()
        {
            try
            {
                // A successful close clears the error fields, so an error code set earlier in the
                // same method is lost; SendStoreServiceRequest therefore reads SBServiceNotFound
                // from ServiceRequestStatus rather than from ErrorCode.
                clearError();
                if (Gcon_Connect != null)
                    if (Gcon_Connect.State != ConnectionState.Closed) Gcon_Connect.Close();
            }
            catch (System.Exception ex)
            {
                ErrorCode = 1;
                ErrorDescription = "CLSFW_SBSession CloseConnection: " + ex.Message;
            }
        }
        #endregion

        public bool ReceiveServiceResponse(ref object DSOut, ref string Response)
        {
            IServiceBusDal strClasseDAL = null;

            try
            {
                clearError();
                // A null response becomes "" so COM callers always receive a string.
                Response = (this.Response == null ? "" : this.Response);
                if (DataResponse != null) DSOut = DataResponse;
                else
                {
                    if (ClasseDALResponse != "")
                    {
                        strClasseDAL = (IServiceBusDal)Interaction.CreateObject(ClasseDALResponse);
                    }
                    // Without a response DAL the method reports success and leaves DSOut
                    // unchanged.
                    if (strClasseDAL == null) return true;
                    strClasseDAL.PropertiesSession = this.PropertiesSession;
                    strClasseDAL.Token = ProcessToken;
                    // Reads the stored response dataset by the session token.
                    DSOut = strClasseDAL.ResumeData();
                    strClasseDAL = null;
                }
            }
            catch (System.Exception ex)
            {
                ErrorCode = 1;
                this.ErrorDescription = "CLSFW_SBSession ReceiveData: " + ex.Message;
                DSOut = null;
                Response = "";
                return false;
            }
            return true;
        }


        #region private void GetSessionInfo
        //Metodo finale per rilevare le proprietà dell'azione
        private bool GetSessionInfo()
        {
            //Variabili
            string strSQL;

            //Opening
            OpenConnection();

            // Reads the action with its configuration for the current company (a row with null
            // company applies to any company) and an optional connection string. Columns by index:
            // 0 type, 1 class, 2 auto-delete, 3 real-time, 4 and 5 dataset names, 6 code, 7
            // connection string.
            strSQL = "SELECT SB01_INDTIPO, SB01_CLASSEBO, SB01_FLGAUTODELETEDATA, SB06_REALTIME, " +
                " SB01_DS, SB01_DS_RISPOSTA, SB01_CODAZIONE, SB02_CONN " +
                " FROM SB01_AZIONI " +
                " INNER JOIN SB06_AZIONICONF ON SB06_ID_SB01 = SB01_ID " +
                " AND (SB06_DITTA_CG18 IS NULL OR SB06_DITTA_CG18 = " + ServiceBus.ClasseGlobale.Gcls_DittaCorrente.get_CodDitta().ToString() + ")" +
                " LEFT JOIN SB02_CONNSTRINGS ON SB01_ID_SB02 = SB02_ID" + 
                " WHERE SB01_ID = " + pActionID;


            using (SqlCommand aaa = new SqlCommand(strSQL, this.Gcon_Connect))
            {
                using (SqlDataReader dr = aaa.ExecuteReader())
                {
                    IServiceBusDs i;
                    if (!dr.Read())
                    {
                        // TipoAzione is reset to plain menu execution, and the SBServiceNotFound
                        // status makes SendStoreServiceRequest return before using it.
                        ServiceRequestStatus = SBServiceRequestExit.SBServiceNotFound;
                        ErrorCode = 3;
                        ErrorDescription = "CLSFW_SBSession: servizio non trovato";
                        SessionStatus = (int)ServiceRequestStatus;
                        TipoAzione = SBServiceRequestType.SBActionTypeExecMenu;
                    }
                    else
                    {
                        // Only a previous not-found status is cleared; any other status is kept.
                        if (ServiceRequestStatus == SBServiceRequestExit.SBServiceNotFound)
                            ServiceRequestStatus = default(SBServiceRequestExit);
                        TipoAzione = (SBServiceRequestType)dr.GetByte(0);
                        clsBusinessObject = (dr.IsDBNull(1) ? "" : dr.GetString(1));
                        // Only the value 1 enables automatic deletion.
                        AutoDeleteData = dr.GetByte(2) == 1;
                        ActionCode = dr.GetString(6);
                        ((ClsSbPropertiesSession)this.PropertiesSession).ConnectionStringDAL = dr.IsDBNull(7) ? "" : dr.GetString(7);
                        // A null SB06_REALTIME keeps the previous value, which is true on a new
                        // session.
                        if (!dr.IsDBNull(3)) RealTime = dr.GetByte(3) == 1;
                        ((ClsSbPropertiesSession)this.PropertiesSession).IsRealTime = RealTime;
                        if (!dr.IsDBNull(4))
                        {
                            DSNameRequest = dr.GetString(4);
                            // The dataset is created only to read which DAL class stores it.
                            i = (IServiceBusDs)Interaction.CreateObject(DSNameRequest);
                            ClasseDALRequest = i.ClasseDAL;
                        }
                        i = null;
                        if (!dr.IsDBNull(5))
                        {
                            DSNameResponse = dr.GetString(5);
                            i = (IServiceBusDs)Interaction.CreateObject(DSNameResponse);
                            ClasseDALResponse = i.ClasseDAL;
                        }
                        i = null;
                    }
                }
            }
            //Closing
            CloseConnection();
            // Returns true even when the action was not found; callers check ServiceRequestStatus
            // instead.
            return true;
        }
        #endregion

        /// <summary>
        /// Explicit implementation of the second COM interface's read-only ActionID, returning the
        /// same value as the public property.
        /// </summary>
        int _CLSFW_SBSession.ActionID
        {
            get { return pActionID; }
        }

        #region ExecDll
        /// <summary>
        /// Metodo per esecuzione modulo
        /// </summary>
        /// <param name="TypeExec"></param>
        /// <param name="IdVoceTs"></param>
        /// <param name="IsModal"></param>
        /// <param name="VoceTSOption"></param>
        /// <param name="IdClass"></param>
        /// <param name="Session"></param>
        /// <param name="ColParams"></param>
        internal void ExecDll(ExecDllType TypeExec, int IdVoceTs, bool IsModal, String VoceTSOption, 
            String IdClass, CLSFW_SBSession Session, ICollectionParams ColParams)
        {
            // All three modes go through the global object's launcher; ExecDll additionally
            // prepares the module object before the launch.
            CLSFW_Global Globale = this.ServiceBus.ClasseGlobale;
            switch (TypeExec)
            {
                case ExecDllType.ExecDllByIdVoceTS:
                    Globale.ExecDllByIdVoceTS(true, IdVoceTs, IsModal, Mode.tsModify,
                        WindowState.Normale, 0, 0, false, true, true);
                    break;
                case ExecDllType.ExecDllByIdVoceTSWithParam:
                    Globale.ExecDllByIdVoceTSWithParam(true, IdVoceTs, IsModal, Mode.tsModify,
                        WindowState.Normale, 0, 0, false, true, true,
                        VoceTSOption);
                    break;
                case ExecDllType.ExecDll:
                    string[] p = ColParams.GetParams();
                    // IdClass is the FW50_NOME value read by ExecMenuEntry, created as a COM
                    // object.
                    dynamic oBo = Interaction.CreateObject(IdClass);

                    //Create an event for data transfer
                    OnDataTrasfer DataTrasfert = new OnDataTrasfer(this.CalledProgram_OnDataTransfer);
                    // Routes the module's DataTransfer payloads into DataTransferObj through
                    // CalledProgram_OnDataTransfer.
                    oBo.DataTransfer += DataTrasfert;
                    Cinterface Interface = (Cinterface)oBo;
                    Interface.IsActive = true;
                    Interface.IsCalled = true;
                    // The module is registered as the called interface before its properties are
                    // set and the menu entry is opened.
                    Globale.set_CallInterface(Interface);
                    // Each parameter name is assigned as a property of the module, with the string
                    // value stored under that name.
                    for (int i = 0; i < p.Length; i++) Interaction.CallByName(oBo, p[i], CallType.Let, ColParams.GetValue(p[i]));
                    try
                    {
                        //Execute external process
                        Globale.ExecDllByIdVoceTS(false, IdVoceTs, IsModal, Mode.tsModify,
                            WindowState.Normale, 1000, 1500, false, true, true);

                        // After the launcher returns, the active interface is cleared and the COM
                        // object is released.
                        Globale.set_ActiveInterface(null);
                        Marshal.FinalReleaseComObject(Interface);
                    }
                    catch {; }                     
                    finally
                    { 
                        Interface = null;
                        oBo = null;
                        p = null;
                    }
                    break;
            }
        }
        #endregion

        #region GetNewDS
        /// <summary>
        /// Metodo pubblico per richiesta new DATASOURCE
        /// </summary>
        /// <param name="ProgID"></param>
        /// <returns></returns>
        public object GetNewDS(string ProgID)
        {
            IServiceBusDs h;
            try
            {
                // Any creation failure, including a failed cast, returns null to the caller.
                h = (IServiceBusDs)Interaction.CreateObject(ProgID);
            }
            catch (System.Exception)
            {
                return null;
            }
            return h;
        }
        #endregion

        #region G_SetValue methods
        public string GetValue(string ParameterLine, string Parameter)
        {
            string Rs = "";
            try
            {
                // For {"IDVOCETS":"15"} and "IDVOCETS" this gives "15"; a number 15 also gives
                // "15". A missing key or invalid JSON gives "".
                Rs = JObject.Parse(ParameterLine)[Parameter].ToString();
            }
            catch (System.Exception)
            {
            }
            return Rs;
        }
        public string SetValue(string ParameterLine, string Parameter, string Value)
        {
            // An empty line starts from {}; the value is always stored as a JSON string, and
            // invalid JSON input is returned unchanged.
            if (ParameterLine == null || ParameterLine == "") ParameterLine = "{}";
            try
            {
                JObject p = JObject.Parse(ParameterLine);
                p[Parameter] = Value;
                ParameterLine = p.ToString();
            }
            catch (System.Exception)
            {
            }
            return ParameterLine;
        }
        #endregion

        /// <summary>
        /// Runs a queued request after LoadByToken, then writes the resulting state back to its
        /// SB04 row.
        /// </summary>
        public SBServiceRequestExit executeServiceDeferred()
        {
            IServiceBusDs i = null;
            try
            {
                string strSQL;
                SBServiceRequestExit sreResult;

                // A new dataset of the request type is created but not stored; Data stays null, so
                // a business object calling GetDataSource reloads the saved request through the
                // DAL by token.
                if (DSNameRequest != "")
                {
                    i = (IServiceBusDs)Interaction.CreateObject(DSNameRequest);
                }

                // NotStore true skips both storing and re-queuing, so the action executes even
                // though the action is configured as deferred.
                sreResult = this.SendStoreServiceRequest(false, CommandLine == null ? "{}" : CommandLine.ToString(), i, true);

                OpenConnection();
                // The state written is the execution result; on an exception the row keeps its
                // earlier state and SBActionError is returned.
                strSQL = "UPDATE SB04_CODAREQUEST SET SB04_STATE = " + (short)sreResult +
                         " WHERE SB04_TOKEN = @Token";

                using (SqlCommand aaa = new SqlCommand(strSQL, this.Gcon_Connect))
                {
                    aaa.Parameters.AddWithValue("@Token", ProcessToken ?? "");
                    aaa.ExecuteNonQuery();
                }

                CloseConnection();
                return sreResult;
            }
            catch (System.Exception ex)
            {
                this.ErrorCode = 1;
                this.ErrorDescription = "CLSFW_SBSession ResumeServiceRequest: " + ex.Message;
                return SBServiceRequestExit.SBActionError;
            }
        }
        public void Terminate()
        {
            // Drops the same references as Dispose but does not set the disposed flag.
            this.internalTerminate();
        }


    }
}
