/*
 * Publishes entities that implement IWithPubblicazioneAttuale to a document-management system,
 * using a COM object reached through the session's COM wrapper and direct SQL on the HM30, HM36,
 * HM38 and HM40 tables. PublishDeferred is the entry point: it checks which archive type is
 * active, reads the entity's synchronisation flag, then goes either down the interactive path (an
 * SBUS action returning a JSON result) or the on-demand path (a HM38_GAMMADOCMAN row, or a
 * confirmation call on the COM object). On success both paths call LoadPublication, which re-reads
 * the PubblicazioneAttualeCO by GUID and puts it on the navigation property found through entity
 * metadata. Every COM object is created under a fresh GUID key by CreateBoArchelesos and must be
 * released with the same key by ReleaseBoArchelesos in a finally block. For entity codes 1 and 2,
 * AdditionalParams[0] carries the document code or the prima nota code.
 */
using System;
using System.Linq;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.Alyante.CO_Extendibility.Services;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Configuration;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.AlyCE.Shared.Helpers;
using SolraDex.Alyante.Biz.CO_Extendibility.COMInterfaces;
using System.Data;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.DomainModel;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Shared.Diagnostics;
using Newtonsoft.Json;

namespace SolraDex.Alyante.Biz.CO_Extendibility
{
    /// <summary>
    /// Class that handles publishing operations involving the DMS software.
    /// </summary>
    public class DMSService : IDMSService, IDMSServiceContract, IServiceActivation
    {
        /// <summary>
        /// Logger for this class instance.
        /// </summary>
        private static readonly ILogManager Logger = FrameworkServices.Logger;
        /// <summary>
        /// The connection to the API of the DMS software.
        /// </summary>
        private CLSHM_ARCHELESOS _boArchelesos;
        /// <summary>
        /// The COM Program Id of the DMS software.
        /// </summary>
        private const string ProgId = "SELRIZA_ARCHELESOS.CLSHM_ARCHELESOS";

        /// <summary>
        /// Publish an entity to Knos or to Archivia (not attached physically).
        /// Used when entity has been migrated from Archivia.
        /// </summary>
        /// <param name="withPubblicazione"></param>
        public void PublishDeferred(ref IWithPubblicazioneAttuale withPubblicazione)
        {
            // Only this null check runs before the database lookups below, so every later check on
            // the GUID and entity code happens inside the chosen synchronisation path.
            if(withPubblicazione == null) throw new ArgumentNullException("withPubblicazione");

            // The type 2 check comes first. If HM30_PARGEN holds active rows for both archive
            // types, this method only logs a warning and never reaches the HasKnos branch.
            if(HasArchiviaPlus())
            {
                // No deferred publishing allowed for archivia plus documents
                if(Logger.IsWarnEnabled()) Logger.Warn("Deferred publishing is not supported for DMS Archivia Plus");
            }
            else if(HasKnos())
            {
                // GetSynchronisationFlag returns 0 when no matching configuration row exists, or
                // when AdditionalParams[0] is empty for entity codes 1 and 2. Either case ends in
                // the debug branch below, and nothing is written.
                var synch = GetSynchronisationFlag(withPubblicazione);
                if(synch == 1 /*interactive*/)
                {
                    // Passed by ref because the interactive path ends in LoadPublication, which
                    // also takes the entity by ref.
                    HandleInteractiveSynch(ref withPubblicazione);
                }
                else if(synch == 2 /*on-demand*/)
                {
                    // Passed by ref because a successful on-demand write ends in LoadPublication,
                    // which also takes the entity by ref.
                    HandleOnDemandSynch(ref withPubblicazione);
                }
                else if(Logger.IsDebugEnabled())
                {
                    Logger.Debug("Cannot publish because Synchronisation Flag is not found for entity {0} with code {1} and guid {2}"
                        , withPubblicazione, withPubblicazione.EntityCode, withPubblicazione.Guid);
                }
            }
        }

        /// <summary>
        /// Scenario: archivia is not under DMS; KNOS is installed and we need to write files automatically via sentinel.
        /// </summary>
        /// <param name="withPubblicazione"></param> 
        private void HandleOnDemandSynch(ref IWithPubblicazioneAttuale withPubblicazione)
        {
            if (withPubblicazione == null) throw new ArgumentNullException("withPubblicazione");

            // GetGuid and GetEntityCode throw InvalidOperationException for an empty GUID or a
            // non-positive code, before any COM object is created or any row is written.
            var guid = GetGuid(withPubblicazione);
            var entityCode = GetEntityCode(withPubblicazione);
            // GetDMSConfiguration creates and releases its own COM object, so the configuration is
            // read fresh on every call and is not cached.
            var config = GetDMSConfiguration(withPubblicazione);
            var result = false;

            // When the protocol is not required, only a bare row with a NULL protocol is written,
            // through WriteRow.
            if(config.WithProtocollo)
            {
                switch (config.ModalitaProtocollo)
                {
                    case 1: // manual protocol
                        // Manual mode takes the protocol from the entity's current publication.
                        // When there is none, the protocol is null and WriteRowWithProtocol stores
                        // DBNull in HM38_PROTOCOLLO.
                        var protocol = GetProtocolFromEntity(withPubblicazione);
                        result = WriteRowWithProtocol(entityCode, guid, protocol);
                        break;
                    case 2: // automatic protocol
                        // Automatic mode writes no row here. The COM object does the archiving,
                        // and this call returns true unless it throws.
                        result = HandleProtocolInDemandSynch(withPubblicazione);
                        break;
                    default:
                        var msg = string.Format("Procotocol mode of type '{0}' not handled", config.ModalitaProtocollo);
                        // Any ModalitaProtocollo other than 1 or 2 stops the publish before
                        // anything is written.
                        throw new ArgumentOutOfRangeException(msg);
                }
            }
            else
            {
                // WriteRow returns false when a row for this GUID already exists, so a second
                // on-demand publish of the same entity skips the reload below.
                result = WriteRow(entityCode, guid);
            }

            // The entity is reloaded only when a write reported success. Otherwise its current
            // publication is left as it is.
            if(!result) return;
            LoadPublication(ref withPubblicazione);
        }

        /// <summary>
        /// Handle a request of ondemand sinch with automatic protocol
        /// </summary>
        /// <param name="withPubblicazione"></param>
        /// <returns></returns>
        private bool HandleProtocolInDemandSynch(IWithPubblicazioneAttuale withPubblicazione)
        {
            if(withPubblicazione == null) throw new ArgumentNullException("withPubblicazione");

            // These checks repeat the GetGuid and GetEntityCode checks inline, with
            // ArgumentNullException as the exception type.
            var guid = withPubblicazione.Guid;
            if(guid == Guid.Empty)
            {
                var msg = string.Format("Expected not empty Guid of {0}", withPubblicazione);
                throw new ArgumentNullException(msg);
            }

            var entityCode = withPubblicazione.EntityCode;
            if(entityCode <= 0)
            {
                var msg = string.Format("Expected positive entityCode of {0}", withPubblicazione);
                throw new ArgumentNullException(msg);
            }

            // A new GUID string gives each COM object its own key, so calls made in the same
            // session do not share a session object name.
            var boKey = Guid.NewGuid().ToString();
            try
            {
                // The using block disposes the wrapper first. The finally block then releases the
                // COM object by key, and it runs even when one of the validations below throws.
                using (var boArchelesos = CreateBoArchelesos(boKey))
                {
                    // The COM object needs GUID and Entita set before ConfermaArchiviazione is
                    // called.
                    boArchelesos.GUID = guid.ToString();
                    boArchelesos.Entita = entityCode;

                    if (entityCode == 1) // purchase document
                    {
                        
                        // AdditionalParams must be an object array with at least one element, and
                        // index 0 holds the document code for entity code 1.
                        var codiceDocumento = Convert.ToString(((object[])withPubblicazione.AdditionalParams)[0]);
                        if(string.IsNullOrEmpty(codiceDocumento))
                        {
                            var msg = string.Format("Unspecified document type for entity {0} with guid {1}", withPubblicazione, withPubblicazione.Guid);
                            throw new InvalidOperationException(msg);
                        }
                        boArchelesos.CodiceDocumento = codiceDocumento;
                    }
                    else if (entityCode == 2) // account note
                    {
                        // For entity code 2, the same slot holds the prima nota code.
                        var codicePrimaNota = Convert.ToString(((object[])withPubblicazione.AdditionalParams)[0]);
                        if (string.IsNullOrEmpty(codicePrimaNota))
                        {
                            var msg = string.Format("Unspecified 'codicePrimaNota' for entity {0} with guid {1}", withPubblicazione, withPubblicazione.Guid);
                            throw new InvalidOperationException(msg);
                        }
                        boArchelesos.CodicePrimaNota = codicePrimaNota;
                    }
                    // The return value, if any, is not read. Success means this call returned
                    // without throwing.
                    boArchelesos.ConfermaArchiviazione(true, true);

                    return true;
                }
            }
            finally
            {
                ReleaseBoArchelesos(boKey);
            }
        }

        /// <summary>
        /// Scenario: archivia is under DMS; KNOS is installed but we need to write files interactively.
        /// </summary>
        /// <param name="withPubblicazione"></param> 
        private void HandleInteractiveSynch(ref IWithPubblicazioneAttuale withPubblicazione)
        {
            // Order matters here: the manual-protocol check below may already write the HM38 row
            // before the SBUS action runs.
            if(withPubblicazione == null) throw new ArgumentNullException("withPubblicazione");

            var guid = GetGuid(withPubblicazione);
            var entityCode = GetEntityCode(withPubblicazione);

            var isPurchaseDocument = entityCode == 1;
            var isAccountNote = entityCode == 2;

            // In manual protocol mode, CanPublishWithManualProtocol also upserts the protocol row
            // as a side effect. It returns false only when the protocol is missing or no row was
            // affected.
            var canPublish = CanPublishWithManualProtocol(withPubblicazione);
            if(!canPublish)
            {
                if(Logger.IsDebugEnabled()) Logger.Debug("Interactive Synch: cannot publish entity {0} because is in 'manual protocol mode', but 'protocol' is NULL.");
                return;
            }

            var comWrapper = GetCOMWrapper();
            // The request payload holds GUID as a string and ENTITA as a number. CODDOC is added
            // for entity code 1 and CODPRIMANOTA for entity code 2. Other codes send only the
            // first two keys.
            var jsonObject = new JObject();
            jsonObject.Add("GUID", guid.ToString());
            jsonObject.Add("ENTITA", entityCode);
            if(isPurchaseDocument)
            {
                // Read from AdditionalParams[0], which must be an object array; an empty value
                // stops the publish with an exception.
                var documentType = Convert.ToString(((object[])withPubblicazione.AdditionalParams)[0]);
                if(string.IsNullOrEmpty(documentType))
                {
                    var msg = string.Format("KNOS publish failed for entity with code {0} and guid {1} because document type is empty", entityCode, guid);
                    throw new InvalidOperationException(msg);
                }

                jsonObject.Add("CODDOC", documentType);
            }
            else if(isAccountNote)
            {
                var primaNota = Convert.ToString(((object[])withPubblicazione.AdditionalParams)[0]);
                if(string.IsNullOrEmpty(primaNota))
                {
                    var msg = string.Format("KNOS publish failed for entity with code {0} and guid {1} because 'codicePrimaNota' is empty", entityCode, guid);
                    throw new InvalidOperationException(msg);
                }

                jsonObject.Add("CODPRIMANOTA", primaNota);
            }

            // The action id is the integer value of ArchiveOperations.ShowExternalKNOSArchive. The
            // COM result is wrapped as ISBUSActionResult so that IsError, Message and ActionResult
            // can be read.
            var result = comWrapper.ExecuteSBUSAction((int)ArchiveOperations.ShowExternalKNOSArchive, jsonObject.ToString());
            var wrapped = COMWrapper.Wrap<ISBUSActionResult>(result);
            if (wrapped.IsError)
            {
                var msg = string.Format("KNOS publish failed for entity with code {0} and guid {1}. Error: {2}"
                    , entityCode
                    , guid
                    , wrapped.Message
                    );
                throw new InvalidOperationException(msg);
            }

            // ActionResult must be a JSON object string. The checks below reject, in order: an
            // empty string, an object with no properties, a missing or empty IDKNOS, and a
            // non-positive id.
            var actionResult = wrapped.ActionResult;
            if (string.IsNullOrEmpty(actionResult))
            {
                var msg = string.Format("KNOS publish failed for entity with code {0} and guid {1}. Empty Action Result", entityCode, guid);
                throw new InvalidOperationException(msg);
            }

            // The request JObject variable is reused to hold the parsed response.
            jsonObject = JsonConvert.DeserializeObject<JObject>(actionResult);
            if (!jsonObject.HasValues)
            {
                var msg = string.Format("KNOS publish failed for entity with code {0} and guid {1}. No Values in Action Result"
                    , entityCode
                    , guid
                    );
                throw new InvalidOperationException(msg);
            }

            var idKnos = jsonObject.Value<string>("IDKNOS");
            if (string.IsNullOrEmpty(idKnos))
            {
                var msg = string.Format("KNOS publish failed for entity with code {0} and guid {1}. Error: Empty Knos ID."
                    , entityCode
                    , guid);
                throw new InvalidOperationException(msg);
            }
            // Convert.ToInt32 throws FormatException for non-numeric text. For example,
            // "IDKNOS":"42" passes, while "0" or "-3" reaches the exception below.
            var knosId = Convert.ToInt32(idKnos);
            if (knosId <= 0)
            {
                var msg = string.Format("KNOS publish failed for entity with code {0} and guid {1}. Error: Negative Knos ID."
                    , entityCode
                    , guid);
                throw new InvalidOperationException(msg);
            }

            // if the write of Knos was successful -> load the entity again
            LoadPublication(ref withPubblicazione);
        }

        /// <summary>
        /// Check if the entity can be published: in manual protocol mode the protocol is required and is written to the JalvotroDocMan table
        /// </summary>
        /// <param name="withPubblicazione"></param>
        /// <returns></returns>
        private bool CanPublishWithManualProtocol(IWithPubblicazioneAttuale withPubblicazione)
        {
            if(withPubblicazione == null) throw new ArgumentNullException("withPubblicazione");

            // The configuration is read again here, through a separate COM object.
            var config = GetDMSConfiguration(withPubblicazione);
            // Publishing is blocked only in manual mode (WithProtocollo true and
            // ModalitaProtocollo 1). Every other combination returns true without writing
            // anything.
            if(!config.WithProtocollo || config.ModalitaProtocollo != 1)
                return true;

            var protocol = GetProtocolFromEntity(withPubblicazione);
            // A null or empty protocol in manual mode is the one case that returns false without
            // touching the database.
            if(string.IsNullOrEmpty(protocol))
                return false;

            var guid = GetGuid(withPubblicazione);
            var entityCode = GetEntityCode(withPubblicazione);
            // The upsert's affected-row count becomes the answer, so a write that affects no rows
            // also blocks the interactive publish.
            return WriteRowWithProtocol(entityCode, guid, protocol);
        }

        /// <summary>
        /// Check if the current company, root company and departments have the Knos enabled DMS
        /// </summary>
        /// <returns></returns>
        private bool HasKnos()
        {
            // Uses the current session's connection provider. The wrapper is disposed when the
            // using block ends.
            var session = ServerSession.Current;
            var provider = session.ConnectionProvider;
            using (var wrapped = provider.Wrap())
            {
                var cnn = wrapped.Connection;
                using (var cmd = cnn.CreateCommand())
                {
                    // Any active row with HM30_TIPOARCH = 1 is enough; only the first row is
                    // checked.
                    cmd.CommandText = "SELECT * FROM HM30_PARGEN WHERE HM30_TIPOARCH = 1 AND HM30_ATTIVO = 1";
                    using (var reader = cmd.ExecuteReader())
                    {
                        if (reader.Read())
                            return true;
                    }
                }

                return false;
            }
        }

        /// <summary>
        /// Check if the current company, root company and departments have the Archivia Plus DMS
        /// </summary>
        /// <returns></returns>
        private bool HasArchiviaPlus()
        {
            var session = ServerSession.Current;
            var provider = session.ConnectionProvider;
            using (var wrapped = provider.Wrap())
            {
                var cnn = wrapped.Connection;
                using (var cmd = cnn.CreateCommand())
                {
                    // Same lookup as HasKnos, but for archive type 2.
                    cmd.CommandText = "SELECT * FROM HM30_PARGEN WHERE HM30_TIPOARCH = 2 AND HM30_ATTIVO = 1";
                    using (var reader = cmd.ExecuteReader())
                    {
                        if(reader.Read())
                            return true;

                        return false;
                    }
                }
            }
        }

        /// <summary>
        /// Write the JalvotroDocMan table with the protocol string value
        /// </summary>
        /// <param name="entityCode"></param>
        /// <param name="guid"></param> 
        /// <param name="protocol"></param> 
        private bool WriteRowWithProtocol(int entityCode, Guid guid, string protocol)
        {
            // Both guards run before a connection is opened, so invalid input never reaches the
            // database.
            if (entityCode <= 0) throw new ArgumentOutOfRangeException("entityCode");
            if (guid == Guid.Empty) throw new ArgumentOutOfRangeException("Guid cannot be Empty");

            var session = ServerSession.Current;
            var provider = session.ConnectionProvider;
            using (var wrapped = provider.Wrap())
            {
                var cnn = wrapped.Connection;
                var cmd = cnn.CreateCommand();
                // This is a T-SQL upsert keyed on HM38_GUID. An existing row only has its protocol
                // updated, and its HM38_ID_HM33 is kept. A new row gets the entity code in
                // HM38_ID_HM33 and HM38_FLGINVALID 0.
                cmd.CommandText = "IF EXISTS (SELECT * FROM HM38_GAMMADOCMAN WHERE HM38_GUID = @Guid)\r\n\tBEGIN\r\n\t\tUPDATE HM38_GAMMADOCMAN SET HM38_PROTOCOLLO = @Protocollo WHERE HM38_GUID = @Guid\r\n\tEND\r\nELSE\r\n\tBEGIN\r\n\t\tINSERT INTO HM38_GAMMADOCMAN (HM38_PROTOCOLLO, HM38_ID_HM33, HM38_GUID, HM38_FLGINVALID) VALUES (@Protocollo, @EntityCode, @Guid, 0)\r\n\tEND";
                var parameter = cmd.CreateParameter();
                parameter.ParameterName = "@EntityCode";
                parameter.Value = entityCode;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter = cmd.CreateParameter();
                parameter.ParameterName = "@Guid";
                parameter.Value = guid;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "@Protocollo";
                // A null protocol is stored as DBNull, because a parameter whose Value is null is
                // not sent as SQL NULL.
                parameter.Value = protocol == null ? DBNull.Value : (object)protocol;
                cmd.Parameters.Add(parameter);

                // Counts the rows touched by whichever branch ran, so an update that matches
                // several rows with the same GUID also returns true.
                var affectedRows = cmd.ExecuteNonQuery();

                return affectedRows > 0;
            }
            
        }

        /// <summary>
        /// Write the JalvotroDocMan table with a new row
        /// </summary>
        /// <param name="entityCode"></param>
        /// <param name="guid"></param> 
        private bool WriteRow(int entityCode, Guid guid)
        {
            if (entityCode <= 0) throw new ArgumentOutOfRangeException("entityCode");
            if (guid == Guid.Empty) throw new ArgumentOutOfRangeException("Guid cannot be Empty");

            var session = ServerSession.Current;
            var provider = session.ConnectionProvider;
            using (var wrapped = provider.Wrap())
            {
                var cnn = wrapped.Connection;
                var cmd = cnn.CreateCommand();
                // Existence check before the insert: an existing row for the GUID makes the method
                // return false without changing anything.
                cmd.CommandText = "SELECT * FROM HM38_GAMMADOCMAN WHERE HM38_GUID = @Guid";
                var parameter = cmd.CreateParameter();
                parameter.ParameterName = "@Guid";
                parameter.Value = guid;
                cmd.Parameters.Add(parameter);
                using (var reader = cmd.ExecuteReader())
                {
                    if (reader.Read())
                        return false;
                }

                // A new command is created for the insert, on the same connection.
                cmd = cnn.CreateCommand();
                // The row is inserted with a NULL protocol and HM38_FLGINVALID 0, the same values
                // as the insert branch of WriteRowWithProtocol apart from the protocol.
                cmd.CommandText = "INSERT INTO HM38_GAMMADOCMAN (HM38_PROTOCOLLO, HM38_ID_HM33, HM38_GUID, HM38_FLGINVALID) VALUES(NULL, @EntityCode, @Guid, 0)";
                parameter = cmd.CreateParameter();
                parameter.ParameterName = "@EntityCode";
                parameter.Value = entityCode;
                cmd.Parameters.Add(parameter);
                parameter = cmd.CreateParameter();
                parameter.ParameterName = "@Guid";
                parameter.Value = guid;
                cmd.Parameters.Add(parameter);
                var affectedRows = cmd.ExecuteNonQuery();
                // Unlike the existing-row case, zero inserted rows is an error and throws instead
                // of returning false.
                if(affectedRows > 0)
                    return true;

                var msg = string.Format("Row writing operation on HM38_GAMMADOCMAN has failed with entityCode {0} and guid {1}", entityCode, guid);
                throw new InvalidOperationException(msg);
            }
           
        }

        /// <summary>
        /// Get the Synchronisation flag from CO setup
        /// </summary>
        /// <param name="withPubblicazione">The entity to lookup the synch flag for.</param>
        /// <returns>Returns the synch flag value (HM36_FLGTIPELAB field) or 0 (No synch) if configuration record is not found</returns>
        private int GetSynchronisationFlag(IWithPubblicazioneAttuale withPubblicazione)
        {
            if(withPubblicazione == null) throw new ArgumentNullException("withPubblicazione");

            var entityCode = withPubblicazione.EntityCode;
            // Checked before the connection is opened, so a non-positive code throws instead of
            // returning 0.
            if (entityCode <= 0) throw new ArgumentOutOfRangeException("entityCode");

            var session = ServerSession.Current;
            var provider = session.ConnectionProvider;
            using (var wrapped = provider.Wrap())
            {
                var cnn = wrapped.Connection;
                using (var cmd = cnn.CreateCommand())
                {
                    // Entity codes other than 1 and 2 get no extra filter and no @ConditionValue
                    // parameter.
                    var additionalCondition = string.Empty;
                    string conditionValue = null;
                    if (entityCode == 1)
                    {
                        // AdditionalParams[0] is read as the document type. When it is empty, the
                        // method logs a warning and returns 0 instead of throwing, unlike the
                        // publish paths.
                        var documentType = Convert.ToString(((object[])withPubblicazione.AdditionalParams)[0]);
                        if (string.IsNullOrEmpty(documentType))
                        {
                            if (Logger.IsWarnEnabled()) Logger.Warn("Unspecified document type for entity {0} with guid {1}", withPubblicazione, withPubblicazione.Guid);
                            return 0;
                        }

                        additionalCondition = " AND HM36_DOCUM_MG36 = @ConditionValue";
                        conditionValue = documentType;
                    }
                    else if (entityCode == 2)
                    {
                        // For entity code 2, the same slot is read as a causal code and matched
                        // against HM36_CAUS_CG33.
                        var causalCode = Convert.ToString(((object[])withPubblicazione.AdditionalParams)[0]);
                        if (string.IsNullOrEmpty(causalCode))
                        {
                            if (Logger.IsWarnEnabled()) Logger.Warn("Unspecified causal code for entity {0} with guid {1}", withPubblicazione, withPubblicazione.Guid);
                            return 0;
                        }

                        additionalCondition = " AND HM36_CAUS_CG33 = @ConditionValue";
                        conditionValue = causalCode;
                    }

                    // The extra condition is placed into the SQL text with string.Format, but its
                    // value is still passed as a parameter. Only configuration rows for archive
                    // type 1, joined to an active HM40 row for the session's company, are matched.
                    cmd.CommandText = string.Format("SELECT c.HM36_FLGTIPELAB\r\nFROM HM36_DEFCONFIGURAZIONE c\r\n\t LEFT JOIN HM40_ATTIVARCH a ON c.HM36_CODICE = a.HM40_ID_HM36\r\nWHERE c.HM36_ID_HM33 = @EntityCode AND c.HM36_TIPOARCH_HM30 = 1 AND a.HM40_DITTA_CG18 = @Ditta AND a.HM40_FLGATTIVO = 1 {0}", additionalCondition);
                    var parameter = cmd.CreateParameter();
                    parameter.ParameterName = "@EntityCode";
                    parameter.Value = entityCode;
                    cmd.Parameters.Add(parameter);
                    parameter = cmd.CreateParameter();
                    parameter.ParameterName = "@Ditta";
                    // The company code comes from the current session's user configuration, so the
                    // result depends on which company the user is logged into.
                    parameter.Value = session.UserConfiguration.CompanyCode;
                    cmd.Parameters.Add(parameter);
                    // The parameter is added only when the filter text references it.
                    if (conditionValue != null)
                    {
                        parameter = cmd.CreateParameter();
                        parameter.ParameterName = "@ConditionValue";
                        parameter.Value = conditionValue;
                        cmd.Parameters.Add(parameter);
                    }
                    using (var reader = cmd.ExecuteReader())
                    {
                        if (reader.Read())
                        {
                            // Reads the first matching row only. GetByte requires HM36_FLGTIPELAB
                            // to be a byte-sized column. PublishDeferred acts only on the values 1
                            // and 2.
                            return reader.GetByte(0);
                        }

                        return 0;
                    }
                }
            }
        }

        /// <summary>
        /// Get the DMS configuration
        /// </summary>
        /// <param name="withPubblicazione"></param>
        /// <returns></returns>
        public DMSConfiguration GetDMSConfiguration(IWithPubblicazioneAttuale withPubblicazione)
        {
            if (withPubblicazione == null) throw new ArgumentNullException("withPubblicazione");

            // Uses the same per-call key and create/release pairing as the other COM users in this
            // class.
            var boKey = Guid.NewGuid().ToString();
            try
            {
                using (var boArchelesos = CreateBoArchelesos(boKey))
                {
                    var entityCode = withPubblicazione.EntityCode;
                    // Only codes 1 and 2 set an extra code on the COM object. Here, unlike
                    // elsewhere, a null or empty AdditionalParams is tolerated and simply skipped.
                    switch (entityCode)
                    {
                        case 1:
                            // purchase document
                            var additionalParams = withPubblicazione.AdditionalParams;
                            if (additionalParams != null && additionalParams.Any())
                                boArchelesos.CodiceDocumento = Convert.ToString(additionalParams[0]);
                            break;
                        case 2:
                            // account note
                            additionalParams = withPubblicazione.AdditionalParams;
                            if (additionalParams != null && additionalParams.Any())
                                boArchelesos.CodicePrimaNota = Convert.ToString(additionalParams[0]);
                            break;
                    }

                    // Entita is set after the document or prima nota code, and before any
                    // configuration property is read.
                    boArchelesos.Entita = entityCode;
                    // The COM properties are copied into a plain DMSConfiguration before the
                    // finally block releases the object, so the returned value does not depend on
                    // the COM object afterwards.
                    var config = new DMSConfiguration
                    {
                        ArchiviazioneAbilitata = boArchelesos.ArchiviazioneAbilitata,
                        HasArchivia = boArchelesos.HasArchivia,
                        HasKnos = boArchelesos.HasKnos,
                        WithProtocollo = boArchelesos.WithProtocollo,
                        ModalitaProtocollo = (int)boArchelesos.ModalitaProtocollo,
                        HM40Enabled = boArchelesos.HM40Enabled,
                        EntityCode = boArchelesos.Entita
                    };

                    return config;
                }
            }
            finally
            {
                ReleaseBoArchelesos(boKey);
            }
        }

        /// <summary>
        /// Remove a tranfer from Knos
        /// </summary>
        /// <param name="withPubblicazione"></param>
        /// <returns></returns>
        public bool RemoveAssociation(ref IWithPubblicazioneAttuale withPubblicazione)
        {
            if(withPubblicazione == null) throw new ArgumentNullException("withPubblicazione");

            // Same inline GUID and entity code checks as HandleProtocolInDemandSynch, with the
            // same exception types.
            var guid = withPubblicazione.Guid;
            if(guid == Guid.Empty)
            {
                var msg = string.Format("Expected not empty Guid of {0}", withPubblicazione);
                throw new ArgumentNullException(msg);
            }

            var entityCode = withPubblicazione.EntityCode;
            if(entityCode <= 0)
            {
                var msg = string.Format("Expected positive entityCode of {0}", withPubblicazione);
                throw new ArgumentNullException(msg);
            }

            var boKey = Guid.NewGuid().ToString();
            try
            {
                using (var boArchelesos = CreateBoArchelesos(boKey))
                {
                    boArchelesos.GUID = guid.ToString();
                    boArchelesos.Entita = entityCode;
                    // The entity is reloaded only when RimuoviAssociazione returns true. A false
                    // result leaves the entity's current publication in place.
                    var result = boArchelesos.RimuoviAssociazione();
                    if (result)
                        LoadPublication(ref withPubblicazione);

                    return result;
                }
            }
            finally
            {
                ReleaseBoArchelesos(boKey);
            }
        }

        /// <summary>
        /// Set the protocol of an entity. If not linked creates a new "PubblicazioneAttualeCO" entity.
        /// Note: the resulted entity is unattached, if you need the real entity and to retrieve it we suggest to use the LoadPublication method.
        /// </summary>
        /// <param name="withPubblicazione"></param>
        /// <param name="protocollo"></param>
        public void SetProtocollo(ref IWithPubblicazioneAttuale withPubblicazione, string protocollo)
        {
            if(withPubblicazione == null) throw new ArgumentNullException("withPubblicazione");

            // Only a PubblicazioneAttualeCO instance counts as linked. A publication of another
            // type falls into the else branch, as if none existed.
            var pubblicazione = withPubblicazione.PubblicazioneAttuale as PubblicazioneAttualeCO;
            if(pubblicazione != null)
            {
                // When a Knos id is already present, the protocol is left unchanged and only a
                // warning is logged.
                if(pubblicazione.Idknos != null && pubblicazione.Idknos.HasValue)
                {
                    // if already has a knos id do not set the protocol
                    if(Logger.IsWarnEnabled()) Logger.Warn("Cannot set protocol because entity with guid {0} already have IdKnos", withPubblicazione.Guid);
                }
                else
                {
                    pubblicazione.Protocollo = protocollo;
                }
            }
            else
            {
                // With no linked publication, an empty protocol creates nothing.
                if(string.IsNullOrEmpty(protocollo))
                    return;

                // The new publication is created through the biz layer with the entity's GUID,
                // then attached through the navigation property that GetPubblicazionePropertyName
                // finds in metadata.
                var factory = new BizFactory();
                var biz = factory.CreateBiz<IPubblicazioneAttualeCOBiz>();
                var newPub = biz.CreateEntity();
                newPub.Guid = withPubblicazione.Guid;
                newPub.Protocollo = protocollo;
                // The cast requires the entity to derive from BaseEntity, because property access
                // goes through its metadata.
                var entity = (BaseEntity)withPubblicazione;
                var navProperty = GetPubblicazionePropertyName(entity);
                entity.SetPropertyValue(navProperty, newPub);
                // DO NOT SAVE HERE; if not saved on the main entity - we keep the unattached to avoid a permanent state on database
            }
        }

        /// <summary>
        /// Loads the publication from database.
        /// </summary>
        /// <param name="withPubblicazione"></param>
        public void LoadPublication(ref IWithPubblicazioneAttuale withPubblicazione)
        {
            if(withPubblicazione == null) throw new ArgumentNullException("withPubblicazione");

            var factory = new BizFactory();
            var biz = factory.CreateBiz<IPubblicazioneAttualeCOBiz>();
            var key = new PubblicazioneAttualeCO.PubblicazioneAttualeCOKey { Guid = withPubblicazione.Guid };
            // Reads by GUID only, and the result may be null. A null result then clears the
            // navigation property below.
            var pub = biz.Read(key);

            var entity = (BaseEntity)withPubblicazione;
            // The entity's State is captured here and restored at the end, so the property
            // assignments in between leave the state as it was on entry.
            var state = entity.State;
            var publicationNavigationProperty = GetPubblicazionePropertyName(entity);
            // Clears the matching "Removed" property. For example, a navigation property named X
            // has its companion RemovedX set to null.
            entity.SetPropertyValue(string.Format("Removed{0}", publicationNavigationProperty), null);

            if (withPubblicazione.PubblicazioneAttuale != null && pub != null) // to force refresh if current is not null
            {
                entity.SetPropertyValue(publicationNavigationProperty, null);
            }

            // Assigns the freshly read publication, or null when no row exists for the GUID.
            entity.SetPropertyValue(publicationNavigationProperty, pub);

            entity.State = state;
        }

        /// <summary>
        /// Get the correct navigation property name from an entity
        /// </summary>
        /// <param name="entity"></param>
        /// <returns></returns>
        private string GetPubblicazionePropertyName(BaseEntity entity)
        {
            if(entity == null) throw new ArgumentNullException("entity");

            var entityDescriptor = entity.CurrentEntityDescriptor;
            // SingleOrDefault throws if more than one relation targets PubblicazioneAttualeCO. No
            // relation gives null, which is handled below.
            var relationOfInterest = entityDescriptor.InternalRelations.Where(x => string.Equals(x.DependentEntityDescriptor.EntityName, "PubblicazioneAttualeCO")).SingleOrDefault();
            if(relationOfInterest == null)
            {
                var msg = string.Format("Can not handle DMS publish because entity '{0}' does not have a relation to '{1}'"
                    , entity
                    , "PubblicazioneAttualeCO");
                throw new InvalidOperationException(msg);
            }

            // The principal-side navigation property name is what both SetProtocollo and
            // LoadPublication write through.
            return relationOfInterest.PrincipalNavigationPropertyName;
        }

        /// <summary>
        /// Creates the COM object under boKey, binds the session's ActiveInterface object to it,
        /// and wraps the result. Each call overwrites _boArchelesos, so the field holds only the
        /// most recent object, and ReleaseBoArchelesos must be called with the same key.
        /// </summary>
        private CLSHM_ARCHELESOS CreateBoArchelesos(string boKey)
        {
            if (string.IsNullOrEmpty(boKey)) throw new ArgumentNullException("boKey");

            var comWrapper = GetCOMWrapper();
            var result = comWrapper.CreateComObject(ProgId, boKey, "", "");
            comWrapper.AssignSessionObject(boKey, "ActiveInterface", "ActiveInterface");
            _boArchelesos = COMWrapper.Wrap<CLSHM_ARCHELESOS>(result);
            return _boArchelesos;
        }

        /// <summary>
        /// Undoes CreateBoArchelesos in reverse order: first the ActiveInterface assignment is
        /// cleared, then the COM object registered under boKey is released.
        /// </summary>
        private void ReleaseBoArchelesos(string boKey)
        {
            if (string.IsNullOrEmpty(boKey)) throw new ArgumentNullException("boKey");

            var comWrapper = GetCOMWrapper();
            comWrapper.SetNothingInComObject(boKey, "ActiveInterface");
            comWrapper.ReleaseComObject(boKey);
        }

        /// <summary>
        /// Create a COM wrapper of type IComWrapper
        /// </summary>
        /// <returns>The resulting IComWrapper</returns>
        private IComWrapper GetCOMWrapper()
        {
            // The COM wrapper is taken from the current server session on every call, never
            // stored.
            ISession session = ServerSession.Current;
            return ComUtility.TakeComWrapper(session);
        }

        /// <summary>
        /// Get the Guid of an entity
        /// </summary>
        private Guid GetGuid(IWithPubblicazioneAttuale withPubblicazione)
        {
            // Throws InvalidOperationException for an empty GUID, where the inline checks
            // elsewhere use ArgumentNullException.
            if(withPubblicazione == null) throw new ArgumentNullException("withPubblicazione");
            var guid = withPubblicazione.Guid;
            if(guid == Guid.Empty)
            {
                var msg = string.Format("Expected not empty Guid in {0}", withPubblicazione);
                throw new InvalidOperationException(msg);
            }

            return guid;
        }

        /// <summary>
        /// Get the EntityCode of an entity
        /// </summary>
        private int GetEntityCode(IWithPubblicazioneAttuale withPubblicazione)
        {
            if(withPubblicazione == null) throw new ArgumentNullException("withPubblicazione");

            // Only positive codes pass; 0 and negative values throw InvalidOperationException.
            var entityCode = withPubblicazione.EntityCode;
            if(entityCode <= 0)
            {
                var msg = string.Format("Expected positive entityCode for entity {0}", withPubblicazione);
                throw new InvalidOperationException(msg);
            }

            return entityCode;
        }

        /// <summary>
        /// Get the protocol string from the entity
        /// </summary>
        /// <param name="withPubblicazione"></param>
        private string GetProtocolFromEntity(IWithPubblicazioneAttuale withPubblicazione)
        {
            if(withPubblicazione == null) throw new ArgumentNullException("withPubblicazione");

            // Returns null when there is no current publication, so callers must handle a null
            // protocol as well as an empty one.
            var publication = withPubblicazione.PubblicazioneAttuale;
            if(publication == null)
                return null;

            return publication.Protocollo;
        }

        /// <summary>
        /// Check if the entity will have a knos ID associated
        /// </summary>
        /// <param name="guid"></param>
        /// <returns></returns>
        private bool HasIdKnos(Guid guid)
        {
            // An empty GUID is rejected before a connection is opened.
            if(guid == Guid.Empty) throw new ArgumentNullException("guid cannot be empty");

            var session = ServerSession.Current;
            var provider = session.ConnectionProvider;
            using (var wrapped = provider.Wrap())
            {
                var cnn = wrapped.Connection;
                var cmd = cnn.CreateCommand();
                // Looks up the Knos id of the HM38 row for the GUID.
                cmd.CommandText = "SELECT HM38_IDKNOS FROM HM38_GAMMADOCMAN WHERE HM38_GUID = @Guid";
                var parameter = cmd.CreateParameter();
                parameter.ParameterName = "@Guid";
                parameter.Value = guid;
                cmd.Parameters.Add(parameter);
                using (var reader = cmd.ExecuteReader())
                {
                    if (reader.Read())
                    {
                        // Only the first matching row is read. It returns true for a positive id,
                        // and false for a zero or negative id or when no row exists.
                        var knosId = reader.GetInt32(0);
                        return knosId > 0;
                    }

                    return false;
                }
            }
        }
    }
}
