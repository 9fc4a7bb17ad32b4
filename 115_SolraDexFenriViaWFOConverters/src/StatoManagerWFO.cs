/*
 * Reads and writes workflow state data for Alyante entities using ADO.NET commands on the session
 * connection. GetEntityCode first turns a descriptor and a WFO entity name into a numeric entity
 * code and a document flag. The public and internal lookups use that flag to choose between
 * document and non-document queries, which join active flows, flow states and states and return
 * state ids and descriptions as RangeValueCollection items. GetActualAlyanteState reads the
 * current state of one record by its key, SetFlussoStato writes a state through a stored
 * procedure, and GetDefaultFlussoFromDoc asks StatoManager for an entity's flow. The class holds
 * no instance state, and each query method wraps its own connection in a using block.
 */
namespace SolraDex.FenriVia.WFO.Converters
{
    using System;
    using System.Data;
    using System.Data.Common;
    using System.Resources;
    using SolraDex.AlyCE.Biz.Resources;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Dal;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.Protocol;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Shared;
    using SolraDex.AlyCE.Shared.Diagnostics;
    using SolraDex.FenriVia.WFO.Common;

    /// <summary>
    /// Gestisce la transizione degli stati tra WFO e Alyante 
    /// </summary>
    public class StatoManagerWFO
    {
        /// <summary>
        /// Il logger
        /// </summary>
        protected static readonly ILogManager Logger = FrameworkServices.Logger;

        /// <summary>
        /// Ripristina attraverso Stateless Connection, lo stato attuale
        /// </summary>
        /// <param name="guid">La chiave primaria dell'elemento</param>
        /// <param name="description">La descrizione dello stato restituito</param>
        /// <returns>Se prensente, il codice dello stato</returns>
        internal short GetActualAlyanteState(object guid, out string description)
        {
            // Both outputs start as defaults, so a null key or a key with no current-state row
            // yields state 0 with an empty description.
            description = string.Empty;
            short resultAlyanteState = 0x00;
            if (guid == null)
            {
                return resultAlyanteState;
            }

            // The wrapped provider is disposed at the end of the block, so the command and reader
            // are created and used inside it while the connection is open.
            using (var prov = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                IDbCommand cmd = prov.Connection.CreateCommand();
                // Because of the inner join, a current-state row whose state id is missing from
                // the states table returns no row, which also gives the 0 result.
                cmd.CommandText = @"select CO4C_IDSTATO, CO4C_DESCRIZIONE from CO4H_STATIATTUALI 
INNER JOIN CO4C_STATI ON CO4C_IDSTATO = CO4H_IDSTATO_CO4C
WHERE CO4H_GUID = @guid";

                IDataParameter par = cmd.CreateParameter();
                par.ParameterName = "@guid";
                // The key is bound as a parameter rather than concatenated into the SQL, and it is
                // passed with whatever runtime type the caller supplied.
                par.Value = guid;

                cmd.Parameters.Add(par);

                using (IDataReader reader = cmd.ExecuteReader())
                {
                    // Only the first row is read; if several current-state rows matched the key,
                    // the rest are ignored.
                    if (reader.Read())
                    {
                        // GetInt16 expects the column to hold a 16-bit integer; a different stored
                        // type makes the reader throw rather than convert.
                        resultAlyanteState = reader.GetInt16(reader.GetOrdinal("CO4C_IDSTATO"));
                        description = reader.GetString(reader.GetOrdinal("CO4C_DESCRIZIONE"));
                    }
                }
            }

            return resultAlyanteState;
        }

        /// <summary>
        /// Recupera tutti gli stati configurati per l'entità come System Administrator
        /// </summary>
        /// <param name="wfoEntityName">Il nome dell'entità WFO aka Classification</param>
        /// <param name="entityDescriptor">Il descrittore dell'entità</param>
        /// <param name="tipoDocumento">Il tipo documento, da utilizzare solo nel caso di Documenti</param>
        /// <returns>La raccolta degli stati</returns>
        public RangeValueCollection GetAllAvailableWFOStructureStates(string wfoEntityName, IEntityDescriptor entityDescriptor, decimal tipoDocumento = 0)
        {
            // An empty name is rejected with ArgumentNullException too, since GetEntityCode later
            // calls Contains on it.
            if (string.IsNullOrEmpty(wfoEntityName))
            {
                throw new ArgumentNullException("wfoEntityName");
            }

            if (entityDescriptor == null)
            {
                throw new ArgumentNullException("entityDescriptor");
            }

            bool isDocument;
            // The document flag, not the code, picks the query: a descriptor outside the mapping
            // gives code 0 and isDocument false, so the non-document query runs with code 0.
            int entityCode = this.GetEntityCode(wfoEntityName, entityDescriptor, out isDocument);
            if (isDocument)
            {
                // tipoDocumento defaults to 0 and is used only on this branch.
                return this.GetAllAvailableWFODocumentStructureStates(entityCode, tipoDocumento);
            }

            return this.GetAllAvailableWFOStructureStates(entityCode);
        }

        /// <summary>
        /// Recupera tutti gli stati configurati per l'entità come System Administrator
        /// </summary>
        /// <param name="entityCode">L'entità selezionata</param>
        /// <returns>La raccolta degli stati</returns>
        private RangeValueCollection GetAllAvailableWFOStructureStates(int entityCode)
        {
            // Items are collected into a fresh collection per call, so nothing is cached between
            // calls.
            var result = new RangeValueCollection();
            using (var prov = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                var cmd = prov.Connection.CreateCommand();
                // Joins active flows to their flow definitions, flow states and state
                // descriptions, keeping only active flows for the entity code; no company filter
                // is applied here, unlike the session-user variant.
                cmd.CommandText = @"SELECT
     CO4C_IDSTATO, CO4C_DESCRIZIONE 
FROM CO4N_FLUSSIATTIVI
INNER JOIN CO4B_FLUSSI 
       ON CO4B_FLUSSI.CO4B_IDFLUSSO = CO4N_IDFLUSSO_CO4B 
INNER JOIN CO4K_FLUSSISTATI 
       ON CO4K_IDFLUSSO_CO4B = CO4B_IDFLUSSO 
INNER JOIN CO4C_STATI 
       ON CO4C_IDSTATO = CO4K_IDSTATO_CO4C 
WHERE [CO4N_FLGATTIVO] = 1
AND CO4B_IDENTITA_CO4A = @code";
                var par = cmd.CreateParameter();
                par.ParameterName = "@code";
                par.Value = entityCode;
                cmd.Parameters.Add(par);

                using (var reader = cmd.ExecuteReader())
                {
                    while (reader.Read())
                    {
                        short currencyCode = reader.GetInt16(reader.GetOrdinal("CO4C_IDSTATO"));
                        string currencyDescription = reader.GetString(reader.GetOrdinal("CO4C_DESCRIZIONE"));

                        var currencyItem = new RangeValueItem();
                        // Code and Value both carry the state id as text; for example, state 12
                        // gives "12" for each, while Description holds the state's name.
                        currencyItem.Code = currencyCode.ToString();
                        currencyItem.Value = currencyCode.ToString();
                        currencyItem.Description = currencyDescription;

                        // A state that belongs to several active flows comes back once per flow,
                        // so an item is added only when the collection does not already report it
                        // as contained; this depends on RangeValueCollection's own equality check.
                        if (!result.Contains(currencyItem))
                        {
                            result.Add(currencyItem);
                        }
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// Recupera tutti gli stati configurati, per il Document ed entity passati, come System Administrator
        /// </summary>
        /// <param name="entityCode">L'entità selezionata</param>
        /// <param name="tipoDocumento">Il documento scelto</param>
        /// <returns>La raccolta degli stati</returns>
        private RangeValueCollection GetAllAvailableWFODocumentStructureStates(int entityCode, decimal tipoDocumento)
        {
            // Items here are RangeValueState instances in the same collection type, so callers
            // also receive the state kind alongside code and description.
            var result = new RangeValueCollection();
            using (var prov = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                var cmd = prov.Connection.CreateCommand();
                // Uses the same join as the non-document query plus the entity-flow filter tables:
                // only filters of type 1 through 4 whose document type equals @tipodoc are kept,
                // and the state kind column is also selected.
                cmd.CommandText = @"SELECT
     CO4C_IDSTATO, CO4C_DESCRIZIONE , CO4C_INDTIPOSTATO
FROM CO4N_FLUSSIATTIVI
INNER JOIN CO4B_FLUSSI 
       ON CO4B_FLUSSI.CO4B_IDFLUSSO = CO4N_IDFLUSSO_CO4B 
INNER JOIN CO4K_FLUSSISTATI 
       ON CO4K_IDFLUSSO_CO4B = CO4B_IDFLUSSO 
INNER JOIN CO4C_STATI 
       ON CO4C_IDSTATO = CO4K_IDSTATO_CO4C 
INNER JOIN [CO4P_FILTROENTITAFLUSSO]
       ON CO4B_IDENTITA_CO4A = CO4P_IDENTITA_CO4A 
       AND CO4P_IDFLUSSO_CO4B = CO4B_IDFLUSSO 
INNER JOIN CO4O_TIPOFILTROENTITAFLUSSO         
       ON CO4O_TIPOFILTRO >=1 AND CO4O_TIPOFILTRO <=4
       AND CO4O_ID = CO4P_ID_CO4O 
WHERE [CO4N_FLGATTIVO] = 1
AND CO4B_IDENTITA_CO4A = @code
AND CO4O_TIPODOC_DO01 = @tipodoc";

                var par = cmd.CreateParameter();
                par.ParameterName = "@code";
                par.Value = entityCode;
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@tipodoc";
                par.Value = tipoDocumento;
                cmd.Parameters.Add(par);

                using (var reader = cmd.ExecuteReader())
                {
                    while (reader.Read())
                    {
                        short currencyCode = reader.GetInt16(reader.GetOrdinal("CO4C_IDSTATO"));
                        // GetByte expects a single-byte column; the value is stored on
                        // RangeValueState as IndTipoStato.
                        byte indTipoStato = reader.GetByte(reader.GetOrdinal("CO4C_INDTIPOSTATO"));
                        string currencyDescription = reader.GetString(reader.GetOrdinal("CO4C_DESCRIZIONE"));

                        var currencyItem = new RangeValueState();
                        currencyItem.Code = currencyCode.ToString();
                        currencyItem.Value = currencyCode.ToString();
                        currencyItem.Description = currencyDescription;
                        currencyItem.IndTipoStato = indTipoStato;

                        if (!result.Contains(currencyItem))
                        {
                            result.Add(currencyItem);
                        }
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// Recupera tutti gli stati configurati per l'entità e l'utente in sessione
        /// </summary>
        /// <param name="wfoEntityName">Il nome dell'entità WFO aka Classification</param>
        /// <param name="entityDescriptor">Il descrittore dell'entità</param>
        /// <param name="codiceDocumento">Il codice documento da usare se presente</param>
        /// <returns>La raccolta degli stati</returns>
        internal RangeValueCollection GetAllAvailableWFODataStates(string wfoEntityName, IEntityDescriptor entityDescriptor, object codiceDocumento)
        {
            if (string.IsNullOrEmpty(wfoEntityName))
            {
                throw new ArgumentNullException("wfoEntityName");
            }

            if (entityDescriptor == null)
            {
                throw new ArgumentNullException("entityDescriptor");
            }

            bool isDocument;
            int entityCode = this.GetEntityCode(wfoEntityName, entityDescriptor, out isDocument);
            // Unlike the structure lookup, an unmapped entity is rejected here with
            // ArgumentException before any query runs.
            if (entityCode == 0)
            {
                throw new ArgumentException(string.Format("L'entità {0} non ha alcuna relazione con gli stati", entityDescriptor.EntityName));
            }

            if (isDocument)
            {
                return this.GetAllAvailableWFODocumentDataStates(entityCode, codiceDocumento);
            }

            return this.GetAllAvailableWFODataStates(entityCode);
        }

        /// <summary>
        /// Recupera tutti gli stati configurati per l'entità e l'utente in sessione
        /// </summary>
        /// <param name="entityCode">L'entità selezionata</param>
        /// <returns>La raccolta degli stati</returns>
        private RangeValueCollection GetAllAvailableWFODataStates(int entityCode)
        {
            var result = new RangeValueCollection();
            using (var prov = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                var cmd = prov.Connection.CreateCommand();
                // Uses the same active-flow join as the structure query, narrowed to the session
                // user's company through CO4N_DITTA_CG18.
                cmd.CommandText = @"SELECT
     CO4C_IDSTATO, CO4C_DESCRIZIONE 
FROM CO4N_FLUSSIATTIVI
INNER JOIN CO4B_FLUSSI 
       ON CO4B_FLUSSI.CO4B_IDFLUSSO = CO4N_IDFLUSSO_CO4B 
INNER JOIN CO4K_FLUSSISTATI 
       ON CO4K_IDFLUSSO_CO4B = CO4B_IDFLUSSO 
INNER JOIN CO4C_STATI 
       ON CO4C_IDSTATO = CO4K_IDSTATO_CO4C 
WHERE [CO4N_FLGATTIVO] = 1
AND CO4B_IDENTITA_CO4A = @code
AND CO4N_DITTA_CG18 = @ditta";

                var par = cmd.CreateParameter();
                par.ParameterName = "@code";
                par.Value = entityCode;
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@ditta";
                // The company code from the user configuration is converted to decimal before
                // binding; a value Convert cannot turn into a decimal throws at this point.
                par.Value = Convert.ToDecimal(ServerSession.Current.UserConfiguration.CompanyCode);
                cmd.Parameters.Add(par);

                using (var reader = cmd.ExecuteReader())
                {
                    while (reader.Read())
                    {
                        short currencyCode = reader.GetInt16(reader.GetOrdinal("CO4C_IDSTATO"));
                        string currencyDescription = reader.GetString(reader.GetOrdinal("CO4C_DESCRIZIONE"));

                        var currencyItem = new RangeValueItem();
                        currencyItem.Code = currencyCode.ToString();
                        currencyItem.Value = currencyCode.ToString();
                        currencyItem.Description = currencyDescription;

                        if (!result.Contains(currencyItem))
                        {
                            result.Add(currencyItem);
                        }
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// Recupera tutti gli stati configurati per l'entità e l'utente in sessione
        /// </summary>
        /// <param name="entityCode">L'entità selezionata</param>
        /// <param name="codiceDocumento">Il codice documento da usare se presente</param>
        /// <returns>La raccolta degli stati</returns>
        private RangeValueCollection GetAllAvailableWFODocumentDataStates(int entityCode, object codiceDocumento)
        {
            // The document code is required because it is turned into text for the default-flow
            // lookup below.
            if (codiceDocumento == null)
            {
                throw new ArgumentNullException("codiceDocumento");
            }

            StatoManager statoManager = new StatoManager();

            // Both values are passed by ref starting at 0, so they stay 0 if GetDefaultFlussoStato
            // does not assign them.
            short codtipodoc = 0;
            short idflusso = 0;
            statoManager.GetDefaultFlussoStato(entityCode, ref codtipodoc, ref idflusso, codiceDocumento.ToString());

            var result = new RangeValueCollection();
            using (var prov = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                var cmd = prov.Connection.CreateCommand();
                // Lists every state linked to a single flow, with no active-flag or company
                // filter.
                cmd.CommandText = @"select CO4C_IDSTATO, CO4C_DESCRIZIONE from CO4K_FLUSSISTATI 
inner join CO4C_STATI ON CO4C_IDSTATO = CO4K_IDSTATO_CO4C
where CO4K_IDFLUSSO_CO4B = @idflusso";

                var par = cmd.CreateParameter();
                par.ParameterName = "@idflusso";
                par.Value = codtipodoc;
                cmd.Parameters.Add(par);

                using (var reader = cmd.ExecuteReader())
                {
                    while (reader.Read())
                    {
                        short currencyCode = reader.GetInt16(reader.GetOrdinal("CO4C_IDSTATO"));
                        string currencyDescription = reader.GetString(reader.GetOrdinal("CO4C_DESCRIZIONE"));

                        var currencyItem = new RangeValueItem();
                        currencyItem.Code = currencyCode.ToString();
                        currencyItem.Value = currencyCode.ToString();
                        currencyItem.Description = currencyDescription;

                        if (!result.Contains(currencyItem))
                        {
                            result.Add(currencyItem);
                        }
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// Recupera l'entità corrispondente dal nome WFO
        /// </summary>
        /// <param name="wfoEntityName">Il nome dell'entità WFO aka Classification</param>
        /// <param name="descriptor">Il descrittore dell'entità</param>
        /// <param name="isDocument">Se l'entità corrisponde ad un Documento</param>
        /// <returns>Il codice dell'entità</returns>
        private int GetEntityCode(string wfoEntityName, IEntityDescriptor descriptor, out bool isDocument)
        {
            // With these defaults, any entity name not listed in the switch returns code 0 and
            // isDocument false.
            isDocument = false;
            int result = 0;
            // The switch is on the descriptor's entity name; the WFO name matters only in the
            // customer/supplier case.
            switch (descriptor.EntityName)
            {
                case "DocumentoTestataMG":
                    result = 7;
                    isDocument = true;
                    break;
                case "DocumentoCorpoMG":
                    result = 8;
                    isDocument = true;
                    break;
                case "ClienteFornitoreMG":
                    // This is a case-sensitive substring test: a WFO name "ClienteMG" gives 1,
                    // while "FornitoreMG" or "clienteMG" gives 2.
                    if (wfoEntityName.Contains("Cliente"))
                    {
                        result = 1;
                    }
                    else
                    {
                        result = 2;
                    }

                    break;
                case "ArticoloMG":
                    result = 6;
                    break;
                default:
                    break;
            }

            return result;
        }

        /// <summary>
        /// Sets the flusso stato from WFO to Alyante
        /// </summary>
        /// <param name="idStato">The id stato.</param>
        /// <param name="idFlusso">The id flusso.</param>
        /// <param name="guid">The GUID.</param>
        /// <returns>If SetFlussoStato was completed</returns>
        public bool SetFlussoStato(int idStato, int idFlusso, string guid)
        {
            bool result = false;
            using (var prov = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var cmd = prov.Connection.CreateCommand();
                // The command runs as a stored procedure, so the parameter names below must match
                // the ones the procedure declares.
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPCO_SETFLUSSOSTATO";

                if (Logger.IsDebugEnabled())
                {
                    // The message is logged before the parameters are bound; it shows the same
                    // values bound below, including the fixed 1 for @INDTIPOSET.
                    Logger.Debug("Executin stored procedure SPCO_SETFLUSSOSTATO con parametri:\n@GUID: {0}, @CODFLUSSO: {1}, @CODSTATO: {2}, @IDUTENTE: {3}, @INDTIPOSET: {4}", guid, idFlusso, idStato, ServerSession.Current.UserAccount.UserId, 1);
                }

                IDbDataParameter par = cmd.CreateParameter();
                par.ParameterName = "@GUID";
                par.Value = guid;
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@CODFLUSSO";
                par.Value = idFlusso;
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@CODSTATO";
                par.Value = idStato;
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@IDUTENTE";
                // The user id is taken from the current server session, so this call needs an
                // active session.
                par.Value = ServerSession.Current.UserAccount.UserId;
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@INDTIPOSET";
                par.Value = 1;
                // DbType is set explicitly so the constant 1 is sent as a 16-bit integer instead
                // of the type the provider would infer from an int.
                par.DbType = DbType.Int16;
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                // The return-value parameter is added last and read back after execution; par
                // still refers to it when it is logged and converted.
                par.ParameterName = "@RETURN_VALUE";
                par.DbType = DbType.Int32;
                par.Direction = ParameterDirection.ReturnValue;
                cmd.Parameters.Add(par);

                cmd.ExecuteNonQuery();

                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("Stored procedure SPCO_SETFLUSSOSTATO completata, @RETURN_VALUE: {0}", par.Value);
                }

                // Success means the procedure returned 0, and any other return code gives false;
                // this is evaluated inside the using block, before the connection is released.
                result = Convert.ToInt32(par.Value) == 0;
            }

            // Outcome logging happens after the connection is released; a failed call only logs a
            // warning when warn level is enabled and returns false rather than throwing.
            if (result)
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("SetFlussoStato completata");
                }
            }
            else if (Logger.IsWarnEnabled())
            {
                Logger.Warn("SetFlussoStato NON completata");
            }

            return result;
        }

        /// <summary>
        /// First asks StatoManager for the state kind of the entity's document, passing entity code
        /// 7 (the code GetEntityCode assigns to DocumentoTestataMG). It then passes that kind to
        /// GetStatoAttualeODefault and returns only the flow id, discarding the other outputs.
        /// </summary>
        public short GetDefaultFlussoFromDoc(BaseEntity entity)
        {
           StatoManager statoMgr = new StatoManager();

            short tipoStato;
            statoMgr.GetInfoStatiFromCodDoc(entity, 7, out tipoStato);

            int intIdStato;
            short shrFlusso, shrIdStatoFlusso;
            DateTime? mydat;
            bool blnGestione;
            statoMgr.GetStatoAttualeODefault(entity, out intIdStato, out shrFlusso, out shrIdStatoFlusso, out mydat, out blnGestione, tipoStato);

            return shrFlusso;
        }
    }
}
