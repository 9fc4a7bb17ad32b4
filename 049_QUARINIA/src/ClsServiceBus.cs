/*
 * Runs a COM-visible service bus over one SQL Server connection. Initialize builds that connection
 * from the global object's connection strings, and every session created later shares it.
 * LoadPendingRequests and LoadPendingResponses read the tokens of queue rows in one state for an
 * action, fill a shared list and reset its cursor. EOFPendingSession and GetNextPendingSession
 * then walk that list, loading one session per token. Most failures are caught and reported
 * through ErrorCode and ErrorDescription instead of thrown. Initialize must run first, since the
 * connection field is set only there.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using FWBO_LibSrv;
using QUARINIA;
using System.Data;
using System.Data.SqlClient;
using System.Runtime.InteropServices;
using QUARINIA.Properties;

namespace QUARINIA
{
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComDefaultInterface(typeof(CLSFW_ServiceBus))]
    [Guid("27F0114A-258E-49BA-862A-1FC6F78640D9")]
    public class ClsServiceBus: CLSFW_ServiceBus, IDisposable
    {
        
        public int ErrorCode { get; set; }
        public string ErrorDescription { get; set; }
        /// <summary>
        /// Doubles as the initialized flag: Initialize does nothing while this is non-null, and
        /// Terminate resets it so Initialize can run again.
        /// </summary>
        internal CLSFW_Global ClasseGlobale = null;


        /// <summary>
        /// Created only in Initialize and null before it; CloseConnection checks for null,
        /// OpenConnection does not.
        /// </summary>
        private SqlConnection Gcon_Connect ;
        private string Gstr_Connect = "";
        private string Gstr_ConnectNET = "";
        /// <summary>
        /// Each entry is "token|requester", for example a GUID string followed by "|0" when no
        /// requester filter was given; only the part before the bar is read back.
        /// </summary>
        private List<string> PendingSessions = null;
        /// <summary>
        /// Index of the last entry handed out; -1 means none yet, so the first
        /// GetNextPendingSession moves it to 0.
        /// </summary>
        private int idxPendingSessions = -1;

        public ClsServiceBus()
        {
            try
            {
                ClearError();
            }
            catch (Exception ex)
            {
                ErrorCode = 1;
                ErrorDescription = "CLSFW_SERVICEBUS: " + ex.Message;
            }

        }
        #region IDisposable interface
        private bool disposed = false;

        //Implement IDisposable.
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        private void Dispose(bool disposing)
        {
            // Makes repeated Dispose calls run Terminate only once.
            if (!this.disposed)
            {
                if (disposing)
                {
                    // Free other state (managed objects).
                    Terminate();
                }
                disposed = true;
            }
        }

        #endregion

        public void Terminate()
        {

            // Clearing this lets a later Initialize rebuild the connection strings and the
            // connection.
            if (ClasseGlobale != null)  ClasseGlobale = null;
            CloseConnection();
        
        }
        private void ClearError()
        {
            ErrorCode = 0;
            ErrorDescription = "";

        }
        private bool OpenConnection()
        {
            bool result = true;
            try
            {
                ClearError();
                Gcon_Connect.Open();

            }
            catch (Exception ex)
            {

                result = false;
                ErrorCode = 1;
                ErrorDescription = "CLSFW_SERVICEBUS OpenConnection: " + ex.Message;
                // The calling Load method catches this, closes the connection and writes its own
                // message over this one.
                throw new ArgumentException(ErrorDescription);

            }

            return result;

        }
        private void CloseConnection()
        {
            try
            {
                // Because this clears the error, the catch blocks in the Load methods call it
                // before setting their own error, not after.
                ClearError();
                if (Gcon_Connect != null) Gcon_Connect.Close();

            }
            catch (Exception ex)
            {

                ErrorCode = 1;
                ErrorDescription = "CLSFW_SERVICEBUS CloseConnection: " + ex.Message;

            }

        }
        /// <summary>
        /// The new session gets the shared connection, this bus and both connection strings; on
        /// failure it returns null with the error set.
        /// </summary>
        public CLSFW_SBSession GetNewSession()
        {
            ClsSbSession result = null;
            try
            {
                result = new ClsSbSession(Gcon_Connect,this);
                ((ClsSbPropertiesSession)result.PropertiesSession).ConnectionString = Gstr_Connect;
                ((ClsSbPropertiesSession)result.PropertiesSession).ConnectionStringNET = Gstr_ConnectNET;
                return result;
            }
            catch (Exception ex)
            {
                ErrorDescription = "CLSFW_SERVICEBUS GetNewSession: " + ex.Message;
                ErrorCode = 1;
                return null;
            }


        }
        /// <summary>
        /// Returns how many state-5 tokens match the action, or 0 on failure. The old list is
        /// replaced before anything else, so a failed call leaves an empty list and
        /// EOFPendingSession true.
        /// </summary>
        public int LoadPendingRequests(int ActionID, int IdRequester = 0)
        {
            int result = 0;
            string s;
            try
            {
                idxPendingSessions = -1 ;
                 PendingSessions = new List<string>();

                OpenConnection();
                s = "SELECT SB04_TOKEN FROM SB04_CODAREQUEST " +
                    " WHERE SB04_STATE = 5" +
                    " AND SB04_IDAZIONE_SB01 = @ActionID"; 
                    // An IdRequester of 0 means no filter; the parameter is added only when this
                    // clause is, which keeps the SQL and its parameters in step.
                    if (IdRequester != 0) s += " AND SB04_ID_SB05 = @IdRequester"  ;
                        
                using (SqlCommand cmd = new SqlCommand(s, Gcon_Connect ))
                {
                    cmd.Parameters.AddWithValue("@ActionID", ActionID);
                    if (IdRequester != 0) cmd.Parameters.AddWithValue("@IdRequester", IdRequester);
                    using (SqlDataReader sqlDataReader = cmd.ExecuteReader())
                    {
                        while (sqlDataReader.Read())
                        {
                            // GetGuid requires the token column to hold a GUID. The requester
                            // suffix is the filter argument, not a value read from the row.
                            PendingSessions.Add(sqlDataReader.GetGuid(0).ToString() + "|" + IdRequester);

                        }
                        result = PendingSessions.Count;
                   }

                }

                CloseConnection();
            }
            catch (Exception ex)
            {
                CloseConnection();
                ErrorCode = 1;
                ErrorDescription = "CLSFW_SERVICEBUS LoadPendingRequests: " + ex.Message;

            }

            return result;

           
        }
        /// <summary>
        /// Same flow as LoadPendingRequests, but for rows in state 4.
        /// </summary>
        public int LoadPendingResponses(int ActionID, int IdRequester = 0)
        {
            int result = 0;
            string s;
            try
            {
                idxPendingSessions = -1;
                PendingSessions = new List<string>();

                OpenConnection();
                s = "SELECT SB04_TOKEN FROM  SB04_CODAREQUEST " +
                    " WHERE SB04_STATE = 4" +
                    " AND SB04_IDAZIONE_SB01 = @ActionID";
                if (IdRequester != 0) s += " AND SB04_ID_SB05 = @IdRequester";
                    
                using (SqlCommand cmd = new SqlCommand(s, Gcon_Connect))
                {
                    cmd.Parameters.AddWithValue("@ActionID", ActionID);
                    if (IdRequester != 0) cmd.Parameters.AddWithValue("@IdRequester", IdRequester);
                    using (SqlDataReader sqlDataReader = cmd.ExecuteReader())
                    {
                        while (sqlDataReader.Read())
                        {
                            PendingSessions.Add(sqlDataReader.GetGuid(0).ToString() + "|" + IdRequester);

                        }
                        result = PendingSessions.Count;
                   }

                }

                CloseConnection();
            }
            catch (Exception ex)
            {
                CloseConnection();
                ErrorCode = 1;
                ErrorDescription = "CLSFW_SERVICEBUS LoadPendingResponses: " + ex.Message;
                result = 0;
            }

            return result;


        }
        public CLSFW_SBSession GetNextPendingSession()
        {
            try
            {
                // The cursor moves before the read, so callers check EOFPendingSession first. Past
                // the end, the indexer throws, the catch returns null, and the cursor stays
                // advanced.
                idxPendingSessions++;
                string[] sSplit = PendingSessions[idxPendingSessions].ToString().Split('|');
                ClsSbSession res= new ClsSbSession(Gcon_Connect, this);

                ((ClsSbPropertiesSession)res.PropertiesSession).ConnectionString = Gstr_Connect;
                ((ClsSbPropertiesSession)res.PropertiesSession).ConnectionStringNET = Gstr_ConnectNET;
                res.LoadByToken(sSplit[0]);
                return res;

            }
            catch (Exception ex)
            {
                ErrorDescription = "CLSFW_SERVICEBUS GetNextPendingSession: " + ex.Message;
                ErrorCode = 1;
                return null;
            }

            

        }
        public bool EOFPendingSession()
        {
            // For example, with 3 entries and the cursor at 2, 3 >= 3 gives true; with no list
            // loaded it is also true.
            if (PendingSessions == null || (idxPendingSessions + 1) >= PendingSessions.Count) return true;
            return false;
        }
        public void Initialize(ref CLSFW_Global val)
        {
            try
            {
                // Only the first call after construction or Terminate takes effect; later calls
                // leave the connection untouched and the error unchanged.
                if (ClasseGlobale == null)
                {

                    ClearError();
                    Gstr_Connect = val.Gcls_LibConnect.GetExtendedProperties;
                    Gstr_ConnectNET = val.Gcls_LibConnect.GetExtendedPropertiesNET;
                    //imposta il time out
                    if (Gstr_ConnectNET.IndexOf("Connection Timeout") < 0) Gstr_ConnectNET += ";Connection Timeout = 0";
                    // The connection uses the .NET string with the timeout setting included; in
                    // SqlClient, a Connection Timeout of 0 waits without limit when opening.
                    Gcon_Connect = new SqlConnection(Gstr_ConnectNET);
                    ClasseGlobale = val;
                
                }
            }
            catch (Exception ex)
            {

                ErrorCode = 1;
                ErrorDescription ="CLSFW_SERVICEBUS Initialize: " + ex.Message;

            }
         
        }
    }
}
