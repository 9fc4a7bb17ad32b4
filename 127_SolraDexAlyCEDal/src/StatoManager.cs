/*
 * Reads and changes the workflow state ("stato") and flow ("flusso") of business entities, which
 * each carry them in a child StatoAttuale entity. Each method opens its own wrapped connection
 * from ServerSession.Current and runs stored procedures or direct SQL; the only shared field is
 * the static logger. GetEntityCode turns the entity name into the numeric code the procedures
 * expect. Codes 7 and 8 are documents, and they go through the "FROMCODDOC" procedures with the
 * document code read from the header or its parent. InitializeStatoAttuale resolves the flow and
 * state ids, builds the child and fills in ActualState and AvailableStates. SetFlussoStato changes
 * state through SPCO_SETFLUSSOSTATO, the history methods read, re-date or delete CO4I_STATISTORICO
 * rows, and SavePendingChanges runs the confirming procedure.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Linq;
using System.Reflection;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.ObjectModel;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Dal
{
    /// <summary>
    /// Holds no instance state, so instances can be created freely. Every call needs
    /// ServerSession.Current with a connection provider, a user account and, for most lookups, a
    /// numeric company code.
    /// </summary>
    public class StatoManager
    {
        /// <summary>
        /// Property names on the StatoAttuale child, read and written through GetPropertyValue and
        /// SetPropertyValue. StatoGuid holds the key that ReloadStatoAttuale matches against
        /// CO4H_GUID in CO4H_STATIATTUALI.
        /// </summary>
        internal const string IdstatoCo4c = "IdstatoCo4c";
        internal const string IdflussoCo4b = "IdflussoCo4b";
        internal const string Datavalidita = "Datavalidita";
        internal const string StatoGuid = "Guid";
        private const string DocumentoTestata = "DocumentoTestataMG";
        private const string DocumentoCorpo = "DocumentoCorpoMG";
        private const string ClienteFornitoreMG = "ClienteFornitoreMG";
        private const string ArticoloMG = "ArticoloMG";
        private const string CodiceDocumento = "DocumMg36";
        private const string TipoCf = "TipoCf";
        /// <summary>
        /// InitializeStatoAttuale looks this method up by reflection on the entity's runtime type.
        /// That type must expose a public parameterless method with this name returning a
        /// BaseEntity; otherwise GetMethod yields null and the Invoke call cannot run.
        /// </summary>
        private const string CreateNewEntityStatoAttuale = "CreateNewEntityStatoAttualeCO";

        /// <summary>
        /// Column names of the history rows from SPCO_GETINFOSTORICO, which are also the keys of
        /// the dictionaries GetInfoStorico returns. The state id, state description and flow
        /// description names are reused to read the available-states result sets.
        /// </summary>
        public const string StoricoIDColName = "CO4I_ID";
        public const string StoricoIDStatoColName = "CO4C_IDSTATO";
        public const string StoricoDataValColName = "CO4I_DATAVALIDITA";
        public const string StoricoDataAggColName = "CO4I_DATAGG";
        public const string StoricoStatoDesColName = "CO4C_DESCRIZIONE";
        public const string StoricoFlussoDesColName = "CO4B_DESCRIZIONE";
        public const string StoricoAutoColName = "CO4I_AUTO";
        public const string StoricoUtenteDesColName = "FW07_DESCR";
        public const string StoricoDelColName = "DEL";
        /// <summary>
        /// Every Debug and Warn call in this class is guarded by IsDebugEnabled or IsWarnEnabled.
        /// Arguments such as CurrentKey.ToString() are therefore only evaluated when that level is
        /// on.
        /// </summary>
        private static ILogManager Logger = CommonLogManager.FrameworkInstance;
        public bool SetFlussoStato(BaseEntity entity, short newCode, bool isBatchMode = false)
        {
            if (Logger.IsDebugEnabled())
                Logger.Debug("Try SetFlussoStato for entity {0} with key {1}", entity.CurrentEntityDescriptor.EntityName, entity.CurrentKey.ToString());

            if (entity == null)
                throw new ArgumentNullException("entity");

            if (newCode == 0)
                throw new ArgumentNullException("newCode");

            //lo stato attuale non può mai essere null perchè di default viene inizializzato cosi come il flusso
            var statoAttualeEntity = entity.GetPropertyValue(StatoAttualeInfo.EntityRootName);
            if (statoAttualeEntity == null)
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("SetFlussoStato non sarà eseguita. Entità {0} key: {1} non ha lo SatoAttuale valorizzato!", entity.CurrentEntityDescriptor.EntityName, entity.CurrentKey.ToString());

                return false;
            }

            var statoAttuale = (BaseEntity)statoAttualeEntity;

            var retVal = false;
            // The flow id comes from the child, never from the caller, so this call cannot switch
            // flow. For example, a child with IdflussoCo4b 3 and newCode 12 runs the procedure
            // with @CODFLUSSO 3 and @CODSTATO 12.
            var flusso = Convert.ToInt16(statoAttuale.GetPropertyValue(IdflussoCo4b));

            var connectionProvider = ServerSession.Current.ConnectionProvider;
            // The batch preparation and the procedure call share this one connection. This matters
            // because # temp tables are visible only to the database session that created them.
            using (var wrappedConnectionProvider = connectionProvider.Wrap())
            {
                var cnn = wrappedConnectionProvider.Connection;

                if (isBatchMode)
                {
                    var cmdCreate = cnn.CreateCommand();
                    cmdCreate.CommandType = CommandType.Text;
                    // SELECT INTO with WHERE 1 = 0 copies the columns of CO4H_STATIATTUALI but
                    // none of its rows. The existence check skips the copy when an earlier batch
                    // call on the same session already made the table.
                    cmdCreate.CommandText = @"if not exists (select TOP 1 1 from tempdb..sysobjects where id = object_id(N'tempdb..#CO4H_STATIATTUALI')) 
 SELECT * INTO #CO4H_STATIATTUALI FROM CO4H_STATIATTUALI WHERE 1 = 0";
                    cmdCreate.ExecuteNonQuery();
                    cmdCreate = cnn.CreateCommand();
                    cmdCreate.CommandType = CommandType.Text;
                    // COL_LENGTH returns NULL only for a missing column, so CO4H_SESSIONE is added
                    // at most once per temp table, with an empty-string default for rows inserted
                    // without it.
                    cmdCreate.CommandText = @"if COL_LENGTH('tempdb..#CO4H_STATIATTUALI', 'CO4H_SESSIONE') IS NULL ALTER TABLE #CO4H_STATIATTUALI ADD CO4H_SESSIONE VARCHAR(50) NULL DEFAULT ''";
                    cmdCreate.ExecuteNonQuery();
                    //eseguo la stessa cosa per Deleted
                    cmdCreate = cnn.CreateCommand();
                    cmdCreate.CommandType = CommandType.Text;
                    // The deleted-rows table is cloned from the temp table rather than the real
                    // one, so it must come after the previous step to also carry the CO4H_SESSIONE
                    // column.
                    cmdCreate.CommandText = @" if not exists (select TOP 1 1 from tempdb..sysobjects where id = object_id(N'tempdb..#CO4H_STATIATTUALI_DELETED'))
  SELECT * INTO #CO4H_STATIATTUALI_DELETED FROM #CO4H_STATIATTUALI WHERE 1 = 0";

                    cmdCreate.ExecuteNonQuery();

                    cmdCreate = cnn.CreateCommand();
                    cmdCreate.CommandType = CommandType.Text;
                    string tableName = "#CO4H_STATIATTUALI";
                    cmdCreate.CommandText = "select * from " + tableName;
                    // The reader over the temp table is opened and disposed straight away; no rows
                    // are read and nothing is kept from it.
                    cmdCreate.ExecuteReader().Dispose();
                }

                // The same procedure call runs in batch and in interactive mode; only the
                // @INDTIPOSET value differs.
                var cmd = cnn.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPCO_SETFLUSSOSTATO";

                var paramGuid = cmd.CreateParameter();
                paramGuid.ParameterName = "@GUID";
                // GetGuidFromEntity gives the key linking the entity to its StatoAttuale row, or
                // Guid.Empty when the entity has no such relation or no value.
                paramGuid.Value = GetGuidFromEntity(entity);
                cmd.Parameters.Add(paramGuid);

                var paramFlusso = cmd.CreateParameter();
                paramFlusso.ParameterName = "@CODFLUSSO";
                paramFlusso.Value = flusso;
                cmd.Parameters.Add(paramFlusso);

                var paramStato = cmd.CreateParameter();
                paramStato.ParameterName = "@CODSTATO";
                paramStato.Value = newCode;
                cmd.Parameters.Add(paramStato);

                var paramIdUtente = cmd.CreateParameter();
                paramIdUtente.ParameterName = "@IDUTENTE";
                paramIdUtente.Value = ServerSession.Current.UserAccount.UserId;
                cmd.Parameters.Add(paramIdUtente);

                var paramTipoSet = cmd.CreateParameter();
                paramTipoSet.ParameterName = "@INDTIPOSET";
                paramTipoSet.Value = isBatchMode ? 0 : 1;
                // The DbType is set explicitly because the ternary produces a boxed int, while the
                // procedure parameter is Int16.
                paramTipoSet.DbType = DbType.Int16;
                cmd.Parameters.Add(paramTipoSet);

                var paramRetCode = cmd.CreateParameter();
                paramRetCode.ParameterName = "@RETURN_VALUE";
                paramRetCode.DbType = DbType.Int32;
                // A ReturnValue parameter captures the procedure's RETURN code. Its Value is only
                // filled once ExecuteNonQuery has completed.
                paramRetCode.Direction = ParameterDirection.ReturnValue;
                cmd.Parameters.Add(paramRetCode);

                cmd.ExecuteNonQuery();

                // Only a return code of exactly 0 counts as success. Any other code, for example
                // 1, gives false and the warning below.
                retVal = Convert.ToInt32(paramRetCode.Value) == 0;
            }

            if (retVal)
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("SetFlussoStato completata");
            }
            else
                if (Logger.IsWarnEnabled())
                    Logger.Warn("SetFlussoStato NON completata");

            return retVal;
        }

        /// <summary>
        /// Runs SPCO_CONFERMAMODIFICHESTATI with no parameters on a fresh wrapped connection.
        /// Nothing is returned, and any database error reaches the caller.
        /// </summary>
        internal void SavePendingChanges()
        {
            if (Logger.IsDebugEnabled())
                Logger.Debug("Try SavePendingChanges");

            var connectionProvider = ServerSession.Current.ConnectionProvider;
            using (var wrappedConnectionProvider = connectionProvider.Wrap())
            {
                var cnn = wrappedConnectionProvider.Connection;

                var cmd = cnn.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPCO_CONFERMAMODIFICHESTATI";

                cmd.ExecuteNonQuery();

            }

            if (Logger.IsDebugEnabled())
                Logger.Debug("SavePendingChanges completata.");
        }

        /// <summary>
        /// Derives the entity code and returns the default flow and state for it, leaving both at 0
        /// when none is found. A header (7) reads its own DocumMg36. A body row (8) reads DocumMg36
        /// from its parent, which must implement IGetPropertyValue or the cast throws. Any other
        /// code, including 0, uses the lookup that takes no document code.
        /// </summary>
        public void GetDefaultFlussoStato(BaseEntity entity, out int entityCode, out short idFlusso, out short idStato)
        {
            if (entity == null)
                throw new ArgumentNullException("entity");

            idFlusso = 0;
            idStato = 0;
            // entityCode is an out value as well, so callers get the mapping even when no default
            // exists.
            entityCode = GetEntityCode(entity);

            //DOCUMENTO TESTATA e CORPO E' uno STATO OBBLIGATORIO
            if (IsDocument(entityCode))
            {
                object obj = null;

                if (entityCode == 7) //documento testata mg
                {
                    obj = entity.GetPropertyValue(CodiceDocumento);
                }
                else//documento corpo mg
                {
                    var entiytParent = (IGetPropertyValue)entity.ParentEntity;
                    obj = entiytParent.GetPropertyValue(CodiceDocumento);
                }

                GetDefaultFlussoStato(entityCode, ref idFlusso, ref idStato, obj);

                return;
            }

            GetDefaultFlussoStato(entityCode, ref idFlusso, ref idStato);

        }

        public void GetDefaultFlussoStato(int entityCode, ref short idFlusso, ref short idStato, object codiceDocumento = null)
        {
            if (!IsDocument(entityCode))
            {
                var connectionProvider = ServerSession.Current.ConnectionProvider;
                using (var wrappedConnectionProvider = connectionProvider.Wrap())
                {
                    var cnn = wrappedConnectionProvider.Connection;

                    var cmd = cnn.CreateCommand();
                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.CommandText = "SPCO_GETDEFAULTFLUSSOSTATO";

                    var paramEntita = cmd.CreateParameter();
                    paramEntita.ParameterName = "@ENTITA";
                    paramEntita.Value = entityCode;
                    cmd.Parameters.Add(paramEntita);

                    var paramDitta = cmd.CreateParameter();
                    paramDitta.ParameterName = "@DITTA";
                    // The company code is held as a string and parsed with decimal.Parse. A
                    // non-numeric CompanyCode throws FormatException before the command is sent.
                    paramDitta.Value = decimal.Parse(ServerSession.Current.UserConfiguration.CompanyCode);
                    cmd.Parameters.Add(paramDitta);

                    var paramFlusso = cmd.CreateParameter();
                    paramFlusso.ParameterName = "@CODFLUSSO";
                    paramFlusso.DbType = DbType.Int16;
                    // Output-only parameters get an explicit DbType because there is no value to
                    // infer it from.
                    paramFlusso.Direction = ParameterDirection.Output;
                    cmd.Parameters.Add(paramFlusso);

                    var paramStato = cmd.CreateParameter();
                    paramStato.ParameterName = "@CODSTATO";
                    paramStato.DbType = DbType.Int16;
                    paramStato.Direction = ParameterDirection.Output;
                    cmd.Parameters.Add(paramStato);

                    var paramTrovato = cmd.CreateParameter();
                    paramTrovato.ParameterName = "@TROVATO";
                    paramTrovato.DbType = DbType.Int16;
                    paramTrovato.Direction = ParameterDirection.Output;
                    cmd.Parameters.Add(paramTrovato);

                    cmd.ExecuteNonQuery();

                    if (Convert.ToInt32(paramTrovato.Value) != 0)
                    {
                        // The outputs pass through ToString and short.Parse; an output of 5, for
                        // example, becomes "5" and then 5.
                        idFlusso = short.Parse(paramFlusso.Value.ToString());
                        idStato = short.Parse(paramStato.Value.ToString());
                    }
                }
            }
            else
            {
                var connectionProvider = ServerSession.Current.ConnectionProvider;
                using (var wrappedConnectionProvider = connectionProvider.Wrap())
                {
                    var cnn = wrappedConnectionProvider.Connection;

                    var cmd = cnn.CreateCommand();
                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.CommandText = "SPCO_GETDEFAULTFLUSSOSTATOFROMCODDOC";

                    var paramEntita = cmd.CreateParameter();
                    paramEntita.ParameterName = "@ENTITA";
                    paramEntita.Value = entityCode;
                    cmd.Parameters.Add(paramEntita);

                    var paramDitta = cmd.CreateParameter();
                    paramDitta.ParameterName = "@DITTA";
                    paramDitta.Value = decimal.Parse(ServerSession.Current.UserConfiguration.CompanyCode);
                    cmd.Parameters.Add(paramDitta);

                    var paramCodice = cmd.CreateParameter();
                    paramCodice.ParameterName = "@CODICEDOC";
                    paramCodice.Value = codiceDocumento;
                    cmd.Parameters.Add(paramCodice);

                    var paramFlusso = cmd.CreateParameter();
                    paramFlusso.ParameterName = "@CODFLUSSO";
                    paramFlusso.DbType = DbType.Int16;
                    paramFlusso.Direction = ParameterDirection.Output;
                    cmd.Parameters.Add(paramFlusso);

                    var paramStato = cmd.CreateParameter();
                    paramStato.ParameterName = "@CODSTATO";
                    paramStato.DbType = DbType.Int16;
                    paramStato.Direction = ParameterDirection.Output;
                    cmd.Parameters.Add(paramStato);

                    var paramTrovato = cmd.CreateParameter();
                    paramTrovato.ParameterName = "@TROVATO";
                    paramTrovato.DbType = DbType.Int16;
                    paramTrovato.Direction = ParameterDirection.Output;
                    cmd.Parameters.Add(paramTrovato);

                    // This branch reads its outputs the same way as the branch above. It differs
                    // only in the procedure name and the extra @CODICEDOC input.
                    cmd.ExecuteNonQuery();

                    if (Convert.ToInt32(paramTrovato.Value) != 0)
                    {
                        idFlusso = short.Parse(paramFlusso.Value.ToString());
                        idStato = short.Parse(paramStato.Value.ToString());
                    }
                }
            }
        }

        /// <summary>
        /// Maps the descriptor's entity name to the code the procedures use: header 7, body 8,
        /// article 6, and customer/supplier 1 or 2. Any other name logs a warning and yields 0,
        /// which InitializeStatoAttuale treats as an entity without state handling.
        /// </summary>
        private int GetEntityCode(BaseEntity entity)
        {
            int entityCode = 0;
            var typeName = entity.CurrentEntityDescriptor.EntityName;

            switch (typeName)
            {
                case DocumentoTestata:
                    entityCode = 7;
                    break;
                case DocumentoCorpo:
                    entityCode = 8;
                    break;
                case ClienteFornitoreMG:
                    var tipoCf = Convert.ToDecimal(entity.GetPropertyValue(TipoCf));
                    // TipoCf 0 gives code 1 and any other value gives 2; for example TipoCf 1
                    // gives 2. Convert.ToDecimal turns a null property into 0, so a missing TipoCf
                    // also maps to 1.
                    entityCode = tipoCf == 0 ? 1 : 2;
                    break;
                case ArticoloMG:
                    entityCode = 6;
                    break;
                default:
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("EntityCode not handled for entity {0}", typeName);
                    break;

            }

            return entityCode;
        }

        /// <summary>
        /// Only the two MG document codes count as documents. These take the document-code variants
        /// of the lookups and read DocumMg36.
        /// </summary>
        private bool IsDocument(int entityCode)
        {
            return entityCode == 7 || entityCode == 8;
        }

        /// <summary>
        /// Builds the ActualState for a StatoAttuale child from its flow id and validity date. A
        /// null date becomes today. It returns null when codeStato is 0 or the child is null,
        /// without querying.
        /// </summary>
        internal RangeValueState GetActualState(BaseEntity statoAttuale, short codeStato)
        {
            if (codeStato == 0 || statoAttuale == null)
                return null;

            var idFlusso = Convert.ToInt16(statoAttuale.GetPropertyValue(IdflussoCo4b));
            var tmpDataVal = statoAttuale.GetPropertyValue(Datavalidita);
            DateTime? dataVal = tmpDataVal != null ? Convert.ToDateTime(tmpDataVal) : DateTime.Today;

            return GetActualState(idFlusso, codeStato, dataVal);
        }

        /// <summary>
        /// Looks the state up directly in CO4C_STATI. It returns a RangeValueState whose Code and
        /// Value are the state id as text, or null when no row matches. The description may be NULL
        /// and a NULL colour becomes 0. CO4C_INDTIPOSTATO is read with GetByte and no NULL check,
        /// so it must hold a tinyint. Seq is fixed at -1, unlike the list procedures, which supply
        /// CO4C_SEQ.
        /// </summary>
        public RangeValueState GetActualState(short idFlusso, short idStato, DateTime? dataValidita = null)
        {

            // A null dataValidita falls back to today, so the returned state always carries a
            // date.
            var retVal = new RangeValueState { Code = idStato.ToString(), Value = idStato.ToString(), DataValidita = dataValidita ?? DateTime.Today };

            using (var connection = ServerSession.Current.ConnectionProvider.Wrap())
            {
                using (var dbCommand = connection.Connection.CreateCommand())
                {
                    dbCommand.CommandText = "select CO4C_DESCRIZIONE, CO4C_INDTIPOSTATO, CO4C_COLORE from CO4C_STATI where CO4C_IDSTATO = @p";
                    var p = dbCommand.CreateParameter();
                    p.ParameterName = "@p";
                    p.Value = idStato;
                    dbCommand.Parameters.Add(p);
                    using (var sr = dbCommand.ExecuteReader())
                    {
                        if (sr.Read())
                        {
                            retVal.Description = sr.IsDBNull(0) ? null : sr.GetString(0);
                            retVal.IndTipoStato = sr.GetByte(1);
                            retVal.Color = sr.IsDBNull(2) ? 0 : sr.GetInt32(2);
                            retVal.Seq = -1;
                            retVal.IdFlusso = idFlusso;
                            return retVal;
                        }
                        else
                        {
                            if (Logger.IsDebugEnabled())
                                Logger.Debug("Stato con codice {0} non trovato! ActualState sarà nullo!", idStato);

                            return null;
                        }

                    }
                }
            }
        }

        public void GetStatoAttualeODefault(BaseEntity entity, out int entityCode, out short idFlusso, out short idStato, out DateTime? dataValidita, out bool isDefault, short idFlussoSuggerito = 0)
        {
            idFlusso = 0;
            idStato = 0;
            dataValidita = DateTime.Today;
            isDefault = false;
            entityCode = GetEntityCode(entity);

            var connectionProvider = ServerSession.Current.ConnectionProvider;
            using (var wrappedConnectionProvider = connectionProvider.Wrap())
            {
                var cnn = wrappedConnectionProvider.Connection;

                var cmd = cnn.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPCO_GETSTATOATTUALEODEFAULT";

                var paramGuid = cmd.CreateParameter();
                paramGuid.ParameterName = "@GUID";
                paramGuid.Value = GetGuidFromEntity(entity);
                cmd.Parameters.Add(paramGuid);

                var paramEntita = cmd.CreateParameter();
                paramEntita.ParameterName = "@ENTITA";
                paramEntita.Value = entityCode;
                cmd.Parameters.Add(paramEntita);

                var paramDitta = cmd.CreateParameter();
                paramDitta.ParameterName = "@DITTA";
                paramDitta.Value = decimal.Parse(ServerSession.Current.UserConfiguration.CompanyCode);
                cmd.Parameters.Add(paramDitta);

                var paramFlusso = cmd.CreateParameter();
                paramFlusso.ParameterName = "@CODFLUSSO";
                // A non-zero suggested flow is sent as an InputOutput value so the procedure
                // receives it. Its DbType is then inferred from the short. With 0 the parameter is
                // output only.
                if (idFlussoSuggerito != 0)
                {
                    paramFlusso.Value = idFlussoSuggerito;
                    paramFlusso.Direction = ParameterDirection.InputOutput;
                }
                else
                {
                    paramFlusso.DbType = DbType.Int16;
                    paramFlusso.Direction = ParameterDirection.Output;
                }
                cmd.Parameters.Add(paramFlusso);

                var paramStato = cmd.CreateParameter();
                paramStato.ParameterName = "@CODSTATO";
                paramStato.DbType = DbType.Int16;
                paramStato.Direction = ParameterDirection.Output;
                cmd.Parameters.Add(paramStato);

                var paramDataIniz = cmd.CreateParameter();
                paramDataIniz.ParameterName = "@DataInitVal";
                paramDataIniz.DbType = DbType.DateTime;
                paramDataIniz.Direction = ParameterDirection.Output;
                cmd.Parameters.Add(paramDataIniz);

                var paramIsDefault = cmd.CreateParameter();
                paramIsDefault.ParameterName = "@ISDEFAULT";
                paramIsDefault.DbType = DbType.Int16;
                paramIsDefault.Direction = ParameterDirection.Output;
                cmd.Parameters.Add(paramIsDefault);

                cmd.ExecuteNonQuery();

                // There is no found flag here: both outputs are parsed unconditionally. The
                // procedure must always return a flow and a state, because an empty string does
                // not parse as a short.
                idFlusso = short.Parse(paramFlusso.Value.ToString());
                idStato = short.Parse(paramStato.Value.ToString());

                // isDefault is true only when the output's text is exactly "1"; 0 or any other
                // value gives false.
                isDefault = paramIsDefault.Value.ToString().Equals("1");

                // A NULL date output turns into an empty string, so dataValidita keeps today.
                // Otherwise the text is parsed back with DateTime.Parse, using the current
                // culture.
                var dataIniz = paramDataIniz.Value.ToString();
                if (string.IsNullOrEmpty(dataIniz))
                    return;

                dataValidita = DateTime.Parse(dataIniz);
            }
        }

        /// <summary>
        /// Picks the list procedure by entity code. A header (7) passes its own DocumMg36, and a
        /// body row (8) passes its parent's DocumMg36, to the code-doc variant. Every other code,
        /// including 0, uses the entity variant. Both receive the entity's Guid.
        /// </summary>
        public RangeValueCollection GetAvailableStates(BaseEntity entity)
        {

            int entityCode = GetEntityCode(entity);

            if (IsDocument(entityCode))
            {
                if (entityCode == 7) //documento testata mg
                    return GetAvailableStatesFromCodDoc(entityCode, GetGuidFromEntity(entity), entity.GetPropertyValue(CodiceDocumento));
                else//documento corpo mg
                {
                    var entityParent = (IGetPropertyValue)entity.ParentEntity;
                    return GetAvailableStatesFromCodDoc(entityCode, GetGuidFromEntity(entity), entityParent.GetPropertyValue(CodiceDocumento));
                }
            }
            else
                return GetAvailableStates(entityCode, GetGuidFromEntity(entity));
        }

        /// <summary>
        /// Reads SPCO_GETINFOSTATIFROMCODDOC and turns each row into a RangeValueState. Only colour
        /// and validity date are checked for NULL. The other columns use typed getters, so they
        /// must be non-null and of the matching type: smallint ids, string descriptions, tinyint
        /// flags and an int sequence.
        /// </summary>
        private RangeValueCollection GetAvailableStatesFromCodDoc(int entityCode, Guid guid, object codiceDocumento)
        {
            var retVal = new RangeValueCollection();

            var connectionProvider = ServerSession.Current.ConnectionProvider;
            using (var wrappedConnectionProvider = connectionProvider.Wrap())
            {
                var cnn = wrappedConnectionProvider.Connection;

                var cmd = cnn.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPCO_GETINFOSTATIFROMCODDOC";

                var paramEntita = cmd.CreateParameter();
                paramEntita.ParameterName = "@ENTITA";
                paramEntita.Value = entityCode;
                cmd.Parameters.Add(paramEntita);

                var paramDitta = cmd.CreateParameter();
                paramDitta.ParameterName = "@DITTA";
                paramDitta.Value = decimal.Parse(ServerSession.Current.UserConfiguration.CompanyCode);
                cmd.Parameters.Add(paramDitta);

                var paramCodice = cmd.CreateParameter();
                paramCodice.ParameterName = "@CODICEDOC";
                paramCodice.Value = codiceDocumento;
                cmd.Parameters.Add(paramCodice);

                var paramGuid = cmd.CreateParameter();
                paramGuid.ParameterName = "@GUID";
                paramGuid.Value = guid;
                cmd.Parameters.Add(paramGuid);

                var paramIdUtC = cmd.CreateParameter();
                paramIdUtC.ParameterName = "@IDUTENTECORRENTE";
                paramIdUtC.Value = ServerSession.Current.UserAccount.UserId;
                cmd.Parameters.Add(paramIdUtC);

                var sr = cmd.ExecuteReader();
                while (sr.Read())
                {
                    // Column ordinals are looked up by name on each row, so the column order of
                    // the result set does not matter, but every named column must be present.
                    var idStato = sr.GetInt16(sr.GetOrdinal(StoricoIDStatoColName));
                    var idFlusso = sr.GetInt16(sr.GetOrdinal("CO4B_IDFLUSSO"));

                    var descrFlusso = sr.GetString(sr.GetOrdinal(StoricoFlussoDesColName));
                    var descrStato = sr.GetString(sr.GetOrdinal(StoricoStatoDesColName));
                    var indTipoStato = sr.GetByte(sr.GetOrdinal("CO4C_INDTIPOSTATO"));
                    var colore = 0;
                    if (!sr.IsDBNull(sr.GetOrdinal("CO4C_COLORE")))
                        colore = sr.GetInt32(sr.GetOrdinal("CO4C_COLORE"));
                    var seq = sr.GetInt32(sr.GetOrdinal("CO4C_SEQ"));
                    var flgStatoDefault = sr.GetByte(sr.GetOrdinal("CO4C_FLGDEFAULT"));
                    var flgFlussoDefault = sr.GetByte(sr.GetOrdinal("CO4N_FLGDEFAULT"));
                    // A NULL WK_CO4H_DATAVALIDITA leaves the date null. Unlike GetActualState,
                    // there is no fallback to today.
                    DateTime? dataValidita = null;
                    if (!sr.IsDBNull(sr.GetOrdinal("WK_CO4H_DATAVALIDITA")))
                        dataValidita = sr.GetDateTime(sr.GetOrdinal("WK_CO4H_DATAVALIDITA"));
                    var codCode = idStato.ToString();
                    var newItem = new RangeValueState
                    {
                        Code = codCode,
                        Value = codCode,
                        IdFlusso = idFlusso,
                        DescrFlusso = descrFlusso,
                        Description = descrStato,
                        IndTipoStato = indTipoStato,
                        Color = colore,
                        Seq = seq,
                        FlgStatoDefault = flgStatoDefault,
                        FlgFlussoDefault = flgFlussoDefault,
                        DataValidita = dataValidita
                    };

                    // When retVal.Contains reports the item as present, a warning is logged, but
                    // the item is still added on the next step, so repeated rows stay in the list.
                    if (retVal.Contains(newItem))
                    {
                        if (Logger.IsWarnEnabled())
                            Logger.Warn("GetAvailableStatesFromCodDoc: aggiunta agli stati disponibili dello stato '{0}' già esistente! '{1}'", codCode, newItem);
                    }

                    retVal.Add(newItem);

                }

            }

            return retVal;

        }

        /// <summary>
        /// Maps rows the same way as GetAvailableStatesFromCodDoc, but reads
        /// SPCO_GETINFOSTATIFROMENTITA without a document code. It has no duplicate check, so every
        /// row is added.
        /// </summary>
        private RangeValueCollection GetAvailableStates(int entityCode, Guid guid)
        {
            var retVal = new RangeValueCollection();

            var connectionProvider = ServerSession.Current.ConnectionProvider;
            using (var wrappedConnectionProvider = connectionProvider.Wrap())
            {
                var cnn = wrappedConnectionProvider.Connection;

                var cmd = cnn.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPCO_GETINFOSTATIFROMENTITA";

                var paramEntita = cmd.CreateParameter();
                paramEntita.ParameterName = "@ENTITA";
                paramEntita.Value = entityCode;
                cmd.Parameters.Add(paramEntita);

                var paramDitta = cmd.CreateParameter();
                paramDitta.ParameterName = "@DITTA";
                paramDitta.Value = decimal.Parse(ServerSession.Current.UserConfiguration.CompanyCode);
                cmd.Parameters.Add(paramDitta);

                var paramGuid = cmd.CreateParameter();
                paramGuid.ParameterName = "@GUID";
                paramGuid.Value = guid;
                cmd.Parameters.Add(paramGuid);

                var paramIdUtC = cmd.CreateParameter();
                paramIdUtC.ParameterName = "@IDUTENTECORRENTE";
                paramIdUtC.Value = ServerSession.Current.UserAccount.UserId;
                cmd.Parameters.Add(paramIdUtC);

                var sr = cmd.ExecuteReader();
                while (sr.Read())
                {
                    var idStato = sr.GetInt16(sr.GetOrdinal(StoricoIDStatoColName));
                    var idFlusso = sr.GetInt16(sr.GetOrdinal("CO4B_IDFLUSSO"));

                    var descrFlusso = sr.GetString(sr.GetOrdinal(StoricoFlussoDesColName));
                    var descrStato = sr.GetString(sr.GetOrdinal(StoricoStatoDesColName));
                    var indTipoStato = sr.GetByte(sr.GetOrdinal("CO4C_INDTIPOSTATO"));
                    var colore = 0;
                    if (!sr.IsDBNull(sr.GetOrdinal("CO4C_COLORE")))
                        colore = sr.GetInt32(sr.GetOrdinal("CO4C_COLORE"));
                    var seq = sr.GetInt32(sr.GetOrdinal("CO4C_SEQ"));
                    var flgStatoDefault = sr.GetByte(sr.GetOrdinal("CO4C_FLGDEFAULT"));
                    var flgFlussoDefault = sr.GetByte(sr.GetOrdinal("CO4N_FLGDEFAULT"));
                    DateTime? dataValidita = null;
                    if (!sr.IsDBNull(sr.GetOrdinal("WK_CO4H_DATAVALIDITA")))
                        dataValidita = sr.GetDateTime(sr.GetOrdinal("WK_CO4H_DATAVALIDITA"));
                    retVal.Add(new RangeValueState
                    {
                        Code = idStato.ToString(),
                        IdFlusso = idFlusso,
                        DescrFlusso = descrFlusso,
                        Value = idStato.ToString(),
                        Description = descrStato,
                        IndTipoStato = indTipoStato,
                        Color = colore,
                        Seq = seq,
                        FlgStatoDefault = flgStatoDefault,
                        FlgFlussoDefault = flgFlussoDefault,
                        DataValidita = dataValidita
                    });

                }

            }

            return retVal;

        }
        /// <summary>
        /// Re-reads the current state id from CO4H_STATIATTUALI using the Guid stored on the child.
        /// The id and ActualState are replaced only when they differ, while AvailableStates is
        /// rebuilt from the parent whenever the row is found. It throws InvalidOperationException
        /// when no row has that Guid.
        /// </summary>
        internal void ReloadStatoAttuale(BaseEntity parent, ref BaseEntity statoAttuale)
        {
            using (var wrappedConnectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                using (var cmd = wrappedConnectionProvider.Connection.CreateCommand())
                {
                    cmd.CommandText = "SELECT CO4H_IDSTATO_CO4C FROM CO4H_STATIATTUALI WHERE CO4H_GUID = @guid";

                    var paramGuid = cmd.CreateParameter();
                    paramGuid.ParameterName = "@guid";
                    var guidValue = statoAttuale.GetPropertyValue(StatoGuid);
                    paramGuid.Value = guidValue;

                    cmd.Parameters.Add(paramGuid);

                    using (var dr = cmd.ExecuteReader())
                    {
                        if (dr.Read())
                        {
                            // For example, if the child holds 4 and the table holds 6, IdstatoCo4c
                            // becomes 6. ActualState is then rebuilt by
                            // GetActualState(statoAttuale, 6), which reuses the child's flow and
                            // date. If both hold 6, only the available list is refreshed.
                            var existingStato = Convert.ToInt16(statoAttuale.GetPropertyValue(IdstatoCo4c));
                            var newStato = dr.GetInt16(0);

                            if (existingStato != newStato)
                            {
                                statoAttuale.SetPropertyValue(IdstatoCo4c, newStato);
                                statoAttuale.SetPropertyValue(StatoAttualeInfo.ActualState, GetActualState(statoAttuale, newStato));
                            }
                            statoAttuale.SetPropertyValue(StatoAttualeInfo.AvailableStates, GetAvailableStates(parent));
                        }
                        else
                            throw new InvalidOperationException(string.Format("Stato con guid {0} non trovato! Impossibile ricaricare lo StatoAttuale", paramGuid.Value));
                    }
                }
            }
        }

        /// <summary>
        /// Finds the internal relation whose dependent entity is the StatoAttuale root and reads
        /// the entity property that forms its principal key. It returns Guid.Empty when there is no
        /// such relation or the property is null. SingleOrDefault throws if several relations
        /// match, and Single needs exactly one key property. The value goes through ToString and
        /// Guid.Parse, so it must be Guid text.
        /// </summary>
        private Guid GetGuidFromEntity(BaseEntity entity)
        {
            var rootAssociata = entity.CurrentEntityDescriptor.InternalRelations.SingleOrDefault(r => r.DependentEntityDescriptor.EntityName.Equals(StatoAttualeInfo.EntityRootName));
            if (rootAssociata == null)
                return Guid.Empty;

            var statoAttualeAssociationChildKey = rootAssociata.PrincipalAssociationProperties.Single();
            var guid = entity.GetPropertyValue(statoAttualeAssociationChildKey.PropertyName);
            if (guid == null)
                return Guid.Empty;
            return Guid.Parse(guid.ToString());
        }

        /// <summary>
        /// Accepts only a RangeValueState; any other item logs a warning and returns false. The
        /// Code text is turned into the state id by Convert.ToInt16, so it must be numeric text:
        /// "12" becomes 12.
        /// </summary>
        public bool InitializeStatoAttuale(BaseEntity entity, RangeValueItem item)
        {
            RangeValueState state = item as RangeValueState;
            if (state == null)
            {
                if (Logger.IsWarnEnabled())
                    Logger.Warn("InitializeStatoAttuale non sarà eseguito perchè il RangeValueItem passato non è un RangeValueState.");
                return false;
            }

            return InitializeStatoAttuale(entity, Convert.ToInt16(state.Code), state.IdFlusso, state.DataValidita);
        }

        /// <summary>
        /// Builds a new StatoAttuale child and attaches it to the entity. When both ids are
        /// non-zero they are used as given. When either is 0, both are resolved from the database,
        /// depending on whether the entity is new and whether it is a document. It returns false
        /// for entity code 0, or when resolution still leaves a zero id.
        /// </summary>
        public bool InitializeStatoAttuale(BaseEntity entity, short idStato = 0, short idFlusso = 0, DateTime? dataValidita = null)
        {
            if (entity == null)
                throw new ArgumentNullException("entity");

            var entityCode = GetEntityCode(entity);
            if (entityCode == 0)
                return false;

            var isDocument = IsDocument(entityCode);

            if (dataValidita == null)
                dataValidita = DateTime.Today;

            if (idStato == 0 || idFlusso == 0)
            {
                //se lo stato è new mi faccio restituire il default della testata ma senza salvare nulla in db in quanto non è salvato ancora nulla come stato
                //l'utente eventualmente potrà cambiarlo e con l'evento ctrl si porterà in database il cambiamento

                bool isDefault;

                // New documents take the default for their document code, and keep the caller's
                // ids on a miss. Other new entities use GetStatoAttualeODefault, which also
                // overwrites entityCode and dataValidita with what the procedure returns.
                if (entity.State == State.New)
                {
                    if (isDocument)
                    {
                        if (entityCode == 7) //documento testata mg
                            GetDefaultFlussoStato(entityCode, ref idFlusso, ref idStato, entity.GetPropertyValue(CodiceDocumento));
                        else//documento corpo mg
                        {
                            var entityParent = (IGetPropertyValue)entity.ParentEntity;
                            GetDefaultFlussoStato(entityCode, ref idFlusso, ref idStato, entityParent.GetPropertyValue(CodiceDocumento));
                        }
                    }
                    else
                        GetStatoAttualeODefault(entity, out entityCode, out idFlusso, out idStato, out dataValidita, out isDefault);
                }
                else
                {
                    if (isDocument)
                    {
                        //rileggo i valori che servono x estrarre idstato ridotto
                        short contrattoDocuflow = 0;

                        // GetInfoStatiFromCodDoc leaves the flow at 0 when its procedure returns
                        // no rows. A 0 suggestion makes GetStatoAttualeODefault send @CODFLUSSO as
                        // output only.
                        GetInfoStatiFromCodDoc(entity, entityCode, out contrattoDocuflow);

                        //nel caso di documenti rileggo i valori di idstato default considerando il contratto associato alla testata documento MG
                        //se però non ci fossero righe in temp passo idflusso 0 e semplicemente cerco lo stato attuale da db
                        GetStatoAttualeODefault(entity, out entityCode, out idFlusso, out idStato, out dataValidita, out isDefault, contrattoDocuflow);
                    }
                    else
                    {
                        //così se si ricarica la form si riotterrà MagaFast (predefinito)
                        GetDefaultFlussoStato(entityCode, ref idFlusso, ref idStato);
                    }
                }
            }

            // Both ids must be non-zero at this point. For example, if the default lookup finds
            // nothing and both stay 0, a warning is logged and no child is created.
            if (idFlusso == 0 || idStato == 0)
            {
                if (Logger.IsWarnEnabled())
                    Logger.Warn("InitializeStatoAttuale fallita per l'entità {0} con chiave {1}.", entity.CurrentEntityDescriptor.EntityName, entity.CurrentKey.ToString());

                return false;
            }

            // The child is created through the method named by CreateNewEntityStatoAttuale,
            // invoked on the entity with no arguments.
            MethodInfo methodInfo = entity.GetType().GetMethod(CreateNewEntityStatoAttuale);
            var statoAttualeObj = methodInfo.Invoke(entity, null);
            var statoAttuale = (BaseEntity)statoAttualeObj;

            statoAttuale.SetPropertyValue(IdflussoCo4b, idFlusso);
            statoAttuale.SetPropertyValue(IdstatoCo4c, idStato);
            statoAttuale.SetPropertyValue(Datavalidita, dataValidita);

            // The child stores the same Guid that the procedures receive as @GUID, so
            // ReloadStatoAttuale can find its row later. For entities without the relation this is
            // Guid.Empty.
            statoAttuale.SetPropertyValue(StatoGuid, GetGuidFromEntity(entity));

            // GetActualState returns null when CO4C_STATI has no row for the id, and that null is
            // stored as it is. Each of these two lookups makes its own database round trip.
            var actualState = GetActualState(statoAttuale, idStato);
            statoAttuale.SetPropertyValue(StatoAttualeInfo.ActualState, actualState);

            var availableStates = GetAvailableStates(entity);
            statoAttuale.SetPropertyValue(StatoAttualeInfo.AvailableStates, availableStates);

            // Attaching the child is the last step, so if any earlier lookup throws, the entity
            // keeps its previous StatoAttuale.
            entity.SetPropertyValue(StatoAttualeInfo.EntityRootName, statoAttuale);

            return true;
        }

        /// <summary>
        /// Runs the same procedure as GetAvailableStatesFromCodDoc but keeps only CO4B_IDFLUSSO
        /// from the first row, or 0 when there are no rows. The document code comes from the entity
        /// when entityCode is 7 and from the parent for any other code.
        /// </summary>
        public void GetInfoStatiFromCodDoc(BaseEntity entity, int entityCode, out short idFlusso)
        {
            idFlusso = 0;
            var connectionProvider = ServerSession.Current.ConnectionProvider;
            using (var wrappedConnectionProvider = connectionProvider.Wrap())
            {
                var cnn = wrappedConnectionProvider.Connection;

                var cmd = cnn.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPCO_GETINFOSTATIFROMCODDOC";

                var paramEntita = cmd.CreateParameter();
                paramEntita.ParameterName = "@ENTITA";
                paramEntita.Value = entityCode;
                cmd.Parameters.Add(paramEntita);

                var paramDitta = cmd.CreateParameter();
                paramDitta.ParameterName = "@DITTA";
                paramDitta.Value = decimal.Parse(ServerSession.Current.UserConfiguration.CompanyCode);
                cmd.Parameters.Add(paramDitta);

                var paramCodice = cmd.CreateParameter();
                paramCodice.ParameterName = "@CODICEDOC";
                if (entityCode == 7) //documento testata mg
                    paramCodice.Value = entity.GetPropertyValue(CodiceDocumento);
                else//documento corpo mg
                {
                    var entiytParent = (IGetPropertyValue)entity.ParentEntity;
                    paramCodice.Value = entiytParent.GetPropertyValue(CodiceDocumento);
                }
                cmd.Parameters.Add(paramCodice);

                var paramGuid = cmd.CreateParameter();
                paramGuid.ParameterName = "@GUID";
                paramGuid.Value = GetGuidFromEntity(entity);
                cmd.Parameters.Add(paramGuid);

                var paramIdUtC = cmd.CreateParameter();
                paramIdUtC.ParameterName = "@IDUTENTECORRENTE";
                paramIdUtC.Value = ServerSession.Current.UserAccount.UserId;
                cmd.Parameters.Add(paramIdUtC);

                var sr = cmd.ExecuteReader();

                if (sr.Read())
                    idFlusso = sr.GetInt16(sr.GetOrdinal("CO4B_IDFLUSSO"));
            }
        }

        /// <summary>
        /// Returns the value of the scalar function FNCO_GETSTATOPRECEDENTESUAUTOAVANZAMENTO for
        /// the Guid, read with GetInt16, so the function must yield a smallint. Guid.Empty returns
        /// 0 without querying, and so does a result with no row.
        /// </summary>
        public short GetPreviousStatoFromStorico(Guid guid)
        {
            if (guid == Guid.Empty)
                return 0;

            using (var connection = ServerSession.Current.ConnectionProvider.Wrap())
            {
                using (var dbCommand = connection.Connection.CreateCommand())
                {

                    dbCommand.CommandText = "SELECT DBO.FNCO_GETSTATOPRECEDENTESUAUTOAVANZAMENTO(@Guid) AS 'STATO_AGGIUNTIVO' ";

                    var p = dbCommand.CreateParameter();
                    p.ParameterName = "@Guid";
                    p.Value = guid;
                    dbCommand.Parameters.Add(p);

                    using (var sr = dbCommand.ExecuteReader())
                    {
                        if (sr.Read())
                        {
                            return sr.GetInt16(0);
                        }
                        return 0;
                    }
                }
            }
        }

        /// <summary>
        /// Returns one dictionary per history row, keyed by the Storico*ColName constants.
        /// Guid.Empty gives an empty list without a query. The id is read as Int64, which matches
        /// the long id taken by EliminaRecordStorico and AggiornaDataStorico.
        /// </summary>
        public IList<Dictionary<string, object>> GetInfoStorico(Guid guid)
        {
            var retVal = new List<Dictionary<string, object>>();

            if (guid == Guid.Empty)
                return retVal;

            var connectionProvider = ServerSession.Current.ConnectionProvider;
            using (var wrappedConnectionProvider = connectionProvider.Wrap())
            {
                var cnn = wrappedConnectionProvider.Connection;

                var cmd = cnn.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPCO_GETINFOSTORICO";

                var paramGuid = cmd.CreateParameter();
                paramGuid.ParameterName = "@GUID";
                paramGuid.Value = guid;
                cmd.Parameters.Add(paramGuid);

                var sr = cmd.ExecuteReader();
                while (sr.Read())
                {
                    var dictionary = new Dictionary<string, object>();

                    // Every column is read with a typed getter and no NULL check, so the procedure
                    // must return non-null values of exactly these types: bigint, smallint,
                    // datetimes, strings, tinyint and int.
                    dictionary.Add(StoricoIDColName, sr.GetInt64(sr.GetOrdinal(StoricoIDColName)));
                    dictionary.Add(StoricoIDStatoColName, sr.GetInt16(sr.GetOrdinal(StoricoIDStatoColName)));
                    dictionary.Add(StoricoDataValColName, sr.GetDateTime(sr.GetOrdinal(StoricoDataValColName)));
                    dictionary.Add(StoricoDataAggColName, sr.GetDateTime(sr.GetOrdinal(StoricoDataAggColName)));
                    dictionary.Add(StoricoStatoDesColName, sr.GetString(sr.GetOrdinal(StoricoStatoDesColName)));
                    dictionary.Add(StoricoFlussoDesColName, sr.GetString(sr.GetOrdinal(StoricoFlussoDesColName)));
                    dictionary.Add(StoricoUtenteDesColName, sr.GetString(sr.GetOrdinal(StoricoUtenteDesColName)));
                    dictionary.Add(StoricoAutoColName, sr.GetByte(sr.GetOrdinal(StoricoAutoColName)));
                    dictionary.Add(StoricoDelColName, sr.GetInt32(sr.GetOrdinal(StoricoDelColName)));

                    retVal.Add(dictionary);

                }
            }

            return retVal;
        }

        /// <summary>
        /// Deletes one history row by id. An id of 0 or below throws before any query runs.
        /// </summary>
        public bool EliminaRecordStorico(long id)
        {
            if (id <= 0)
                throw new ArgumentOutOfRangeException("id");

            using (var wrappedConnectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                using (var dbCommand = wrappedConnectionProvider.Connection.CreateCommand())
                {
                    dbCommand.CommandText = "DELETE FROM CO4I_STATISTORICO WHERE CO4I_ID = @Id";

                    var param = dbCommand.CreateParameter();
                    param.ParameterName = "@Id";
                    param.Value = id;
                    dbCommand.Parameters.Add(param);

                    var retVal = dbCommand.ExecuteNonQuery();
                    return retVal > 0; //se non ho aggiornato nessun record non devo far leggere il nuovo storico e far uscire la msg di conferma cancellazione
                }
            }
        }

        /// <summary>
        /// Sets the validity date of one history row and stamps CO4I_DATAGG with the database
        /// function TMS_GETDATE. It returns true when a row was updated, and an id of 0 or below
        /// throws.
        /// </summary>
        public bool AggiornaDataStorico(long id, DateTime dataValidita)
        {
            if (id <= 0)
                throw new ArgumentNullException("id");

            using (var wrappedConnectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                using (var dbCommand = wrappedConnectionProvider.Connection.CreateCommand())
                {
                    dbCommand.CommandText = "UPDATE CO4I_STATISTORICO SET CO4I_DATAVALIDITA = @DataValidita, CO4I_DATAGG = [dbo].[TMS_GETDATE]() WHERE CO4I_ID = @Id";

                    var param = dbCommand.CreateParameter();
                    param.ParameterName = "@Id";
                    param.Value = id;
                    dbCommand.Parameters.Add(param);

                    param = dbCommand.CreateParameter();
                    param.ParameterName = "@DataValidita";
                    param.Value = dataValidita;
                    dbCommand.Parameters.Add(param);

                    var retVal = dbCommand.ExecuteNonQuery();
                    return retVal > 0; //se non ho aggiornato nessun record non devo far leggere il nuovo storico e far uscire la msg di conferma aggiornamento data validita
                }
            }
        }

        /// <summary>
        /// Reads the rows of VCO4S_STATIUTENTI for the current user and the given state, but only
        /// the first row decides the result. The third column (ordinal 2) gives true when it is
        /// non-null and above 0. No row, NULL or 0 all give false. GetByte requires that column to
        /// be a tinyint.
        /// </summary>
        public bool IsStatoBloccato(short idStato)
        {

            using (var wrappedConnectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                using (var dbCommand = wrappedConnectionProvider.Connection.CreateCommand())
                {
                    dbCommand.CommandText = "SELECT * FROM VCO4S_STATIUTENTI WHERE CO4S_IDUTENTE_FW07 = @IdUtente AND CO4S_IDSTATO_CO4C = @IdStato";

                    var param = dbCommand.CreateParameter();
                    param.ParameterName = "@IdUtente";
                    param.Value = ServerSession.Current.UserAccount.UserId;
                    dbCommand.Parameters.Add(param);

                    param = dbCommand.CreateParameter();
                    param.ParameterName = "@IdStato";
                    param.Value = idStato;
                    dbCommand.Parameters.Add(param);


                    var sr = dbCommand.ExecuteReader();
                    while (sr.Read())
                    {
                        if (sr.IsDBNull(2))
                            return false;
                        var stato = sr.GetByte(2);
                        return stato > 0;

                    }

                    return false;
                }
            }
        }

        /// <summary>
        /// Returns every state linked, in CO4K_FLUSSISTATI, to any flow that contains codeStato.
        /// There is no DISTINCT, so a state shared by several of those flows appears once per flow.
        /// For example, if state 5 is in flow 1 with {5,6} and in flow 2 with {5,7}, the rows are
        /// 5, 6, 5 and 7.
        /// </summary>
        public RangeValueCollection GetStatiFromCodeStato(short codeStato)
        {
            var retVal = new RangeValueCollection();

            // The collection is labelled "StatiCode" and typed String, and each item's Code and
            // Value hold the state id as text.
            retVal.Name = "StatiCode";
            retVal.ValueType = RangeValueType.String;

            using (var wrappedConnectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                using (var dbCommand = wrappedConnectionProvider.Connection.CreateCommand())
                {
                    dbCommand.CommandText = @"SELECT CO4C_IDSTATO, CO4C_DESCRIZIONE, CO4C_COLORE 
                                    FROM CO4K_FLUSSISTATI 
                                    INNER JOIN CO4C_STATI ON CO4C_IDSTATO = CO4K_IDSTATO_CO4C
                                    WHERE CO4K_IDFLUSSO_CO4B IN (
                                          SELECT CO4K_IDFLUSSO_CO4B 
                                          FROM CO4K_FLUSSISTATI 
                                          WHERE CO4K_IDSTATO_CO4C = @p) ";

                    var p = dbCommand.CreateParameter();
                    p.ParameterName = "@p";
                    p.Value = codeStato;
                    dbCommand.Parameters.Add(p);
                    using (var sr = dbCommand.ExecuteReader())
                    {
                        while (sr.Read())
                        {
                            // The state description fills both DescrFlusso and Description.
                            // IdFlusso holds the codeStato argument, and Seq is fixed at -1 as in
                            // GetActualState.
                            var state = new RangeValueState
                            {
                                Value = sr.GetInt16(0).ToString(),
                                Code = sr.GetInt16(0).ToString(),
                                DescrFlusso = sr.IsDBNull(1) ? null : sr.GetString(1),
                                Description = sr.IsDBNull(1) ? null : sr.GetString(1),
                                Color = sr.IsDBNull(2) ? 0 : sr.GetInt32(2),
                                IdFlusso = codeStato,
                                Seq = -1,
                            };
                            retVal.Add(state);
                        }
                    }
                }
            }

            return retVal;
        }
    }
}
