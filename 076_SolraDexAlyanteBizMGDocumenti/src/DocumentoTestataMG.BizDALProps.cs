/*
 * Data-access helpers for document headers and rows that run raw SQL and stored procedures. Each
 * method borrows a wrapped connection from a session's connection provider inside a using block
 * and binds its parameters by name. Most methods read only the first row or the output parameters,
 * and leave their defaults (empty string, zero, Guid.Empty) when nothing comes back. The
 * workflow-state methods work together: UpdateStatoRDA asks GetInfoStatiFromCodDoc for the flow
 * the document activated, passes it to GetStatoAttualeODefault as a suggestion, and only when a
 * flow results does it prime the connection's temp tables and call SPCO_SETFLUSSOSTATO.
 * GetEntityCode and GetGuidFromEntity derive the entity code and GUID that these procedures take.
 */
namespace SolraDex.Alyante.Biz.MG_Documenti
{
    using System;
    using System.ComponentModel;
    using System.Data;
    using System.Data.SqlClient;
    using System.Diagnostics.CodeAnalysis;
    using System.Linq;
    using System.Runtime.CompilerServices;
    using System.Text;

    using SolraDex.Alyante.MG_Documenti;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Dal;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services;


	/// <summary>
	/// Extends BaseDal for DocumentoTestataMG with hand-written SQL and stored-procedure helpers,
	/// most of them internal to the assembly.
	/// </summary>
	public class DocumentoTestataMGBizDal : BaseDal<DocumentoTestataMG, DocumentoTestataMG.DocumentoTestataMGKey, DocumentoTestataMGSet>
    {
        #region Codice riformattato

        /// <summary>
        /// Returns the code stored in one MG3A_DOCPARGEN column for the current company, choosing
        /// the column from the row's Indtipoomag: 1, 2 and 3 each map to their own column. A null
        /// row or Indtipoomag 0 returns an empty string without querying.
        /// </summary>
        internal string GetCodeFixText(DocumentoCorpoMG entity)
        {
            if (entity == null || entity.Indtipoomag == 0)
            {
                return string.Empty;
            }

            short indTipoOmag = entity.Indtipoomag;
            string fieldName = string.Empty;
            string strSQL = string.Empty;
            string codFixText = string.Empty;

            strSQL = "SELECT";
            switch (indTipoOmag)
            {
                case 1:
                    fieldName = "MG3A_TESOMRIV_MG62";
                    break;
                case 2:
                    fieldName = "MG3A_TESOMNOR_MG62";
                    break;
                case 3:
                    fieldName = "MG3A_TESOMSCM_MG62";
                    break;
            }
            // This is reached for Indtipoomag values other than 1 to 3, for example 4, where no
            // column was chosen; the result is empty and no query runs.
            if (string.IsNullOrEmpty(fieldName))
            {
                return string.Empty;
            }

            // The column name can only be one of the three constants above, so it is formatted
            // into the SQL text, while the company code goes in as a parameter. The IS NOT NULL
            // filter means GetString below never meets a DBNull.
            strSQL = string.Format("SELECT {0} FROM MG3A_DOCPARGEN WHERE MG3A_DITTA_CG18 = @codDitta AND {1} IS NOT NULL", fieldName, fieldName);
            ISession session = FrameworkServices.Session;
            IConnectionProvider cp = session.ConnectionProvider;
            using (IWrappedConnectionProvider wrapped = cp.Wrap())
            {
                IDbConnection dbConnection = wrapped.Connection;
                var cmd = dbConnection.CreateCommand();
                cmd.CommandText = strSQL;

                var par = cmd.CreateParameter();
                par.ParameterName = "@codDitta";
                par.Value = FrameworkServices.SessionData.AziendaCorrente.Codice;
                cmd.Parameters.Add(par);

                using (var r = cmd.ExecuteReader())
                {
                    // Only the first matching row is read; when there is no row the result stays
                    // empty.
                    if (r.Read())
                    {
                        codFixText = r.GetString(r.GetOrdinal(fieldName));
                    }
                }
            }
            return codFixText;
        }

        /// <summary>
        /// Reads MG62_OBBERA from the first row of the table-valued function FNMG62_TESTIFIS for
        /// the given code and company. A null or empty code returns an empty string without
        /// querying, and so does an empty result set.
        /// </summary>
        internal string GetFixText(int codDitta, string codFixText)
        {
            if (string.IsNullOrEmpty(codFixText))
            {
                return string.Empty;
            }
            string strSQL = string.Empty;
            string fixText = string.Empty;

            strSQL = "SELECT MG62_OBBERA " +
                      "FROM dbo.FNMG62_TESTIFIS (@codFixText, @codDitta)";

            ISession session = FrameworkServices.Session;
            IConnectionProvider cp = session.ConnectionProvider;
            using (IWrappedConnectionProvider wrapped = cp.Wrap())
            {
                IDbConnection dbConnection = wrapped.Connection;
                var cmd = dbConnection.CreateCommand();
                cmd.CommandText = strSQL;

                var par1 = cmd.CreateParameter();
                par1.ParameterName = "@codDitta";
                par1.Value = codDitta;
                cmd.Parameters.Add(par1);

                var par2 = cmd.CreateParameter();
                par2.ParameterName = "@codFixText";
                par2.Value = codFixText;
                cmd.Parameters.Add(par2);

                using (var r = cmd.ExecuteReader())
                {
                    if (r.Read())
                    {
                        // Ordinal 0 is MG62_OBBERA, the only selected column.
                        fixText = r.GetString(0);
                    }
                }
            }
            return fixText;
        }

        /// <summary>
        /// Looks up the MG66_INDSP/MG66_CODSP pair of article codArticolo for the company:
        /// tipoCliFor 0 selects the VEN columns and 1 the ACQ columns. Both outputs are reset
        /// first, indSpesa to 255 and codSpesa to empty. An empty article, a tipoCliFor outside
        /// 0..1, a missing row or a null code therefore leaves them at those values.
        /// </summary>
        internal void GetCodiceSpesa(int codDitta, int tipoCliFor, string codArticolo, ref byte indSpesa, ref string codSpesa)
        {
            indSpesa = 255;
            codSpesa = string.Empty;
            if (string.IsNullOrEmpty(codArticolo))
            {
                return;
            }
            if (tipoCliFor < 0 ||
                tipoCliFor > 1)
            {
                return;
            }

            string strSQL = string.Empty;
            // Both queries alias their columns to INDSP and CODSP, so the reading code below is
            // shared by the two branches.
            if (tipoCliFor == 0)
            {
                strSQL = "SELECT MG66_INDSPVEN AS INDSP, MG66_CODSPVEN AS CODSP FROM MG66_ANAGRART WHERE MG66_DITTA_CG18 = @codDitta AND MG66_CODART = @codArt";
            }
            else
            {
                strSQL = "SELECT MG66_INDSPACQ AS INDSP, MG66_CODSPACQ AS CODSP FROM MG66_ANAGRART WHERE MG66_DITTA_CG18 = @codDitta AND MG66_CODART = @codArt";
            }

            ISession session = FrameworkServices.Session;
            IConnectionProvider cp = session.ConnectionProvider;
            using (IWrappedConnectionProvider wrapped = cp.Wrap())
            {
                IDbConnection dbConnection = wrapped.Connection;
                var cmd = dbConnection.CreateCommand();
                cmd.CommandText = strSQL;

                var par1 = cmd.CreateParameter();
                par1.ParameterName = "@codDitta";
                par1.Value = codDitta;
                cmd.Parameters.Add(par1);

                var par2 = cmd.CreateParameter();
                par2.ParameterName = "@codArt";
                par2.Value = codArticolo;
                cmd.Parameters.Add(par2);

                using (var r = cmd.ExecuteReader())
                {
                    if (r.Read())
                    {
                        // A DBNull code is skipped rather than read, so codSpesa stays empty in
                        // that case.
                        if (!r.IsDBNull(r.GetOrdinal("CODSP")))
                        {
                            codSpesa = r.GetString(r.GetOrdinal("CODSP"));
                        }
                        // indSpesa is read only when a non-empty code was found. For example, a
                        // row whose CODSP is null or '' keeps indSpesa at 255. Ordinal 0 is the
                        // INDSP alias.
                        if (codSpesa != string.Empty)
                        {
                            indSpesa = r.GetByte(0);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Sets entity.StatoRDA from the CO4H_STATIATTUALI row joined through DO11_GUID to the
        /// document header with the entity's Ditta and NumReg. When no row matches, StatoRDA is
        /// left as it was rather than cleared.
        /// </summary>
        internal void FillWithState(DocumentoTestataMG entity)
        {
            if (entity == null)
            {
                return;
            }

            ISession session = FrameworkServices.Session;
            IConnectionProvider cp = session.ConnectionProvider;
            using (IWrappedConnectionProvider wrapped = cp.Wrap())
            {
                IDbConnection dbConnection = wrapped.Connection;
                var cmd = dbConnection.CreateCommand();
                cmd.CommandText =
@"SELECT CO4H_IDSTATO_CO4C FROM CO4H_STATIATTUALI
INNER JOIN DO11_DOCTESTATA ON DO11_GUID = CO4H_GUID
WHERE DO11_DITTA_CG18 = @ditta AND DO11_NUMREG_CO99 = @numreg";

                var par1 = cmd.CreateParameter();
                par1.ParameterName = "@ditta";
                par1.Value = entity.Ditta;
                cmd.Parameters.Add(par1);

                var par2 = cmd.CreateParameter();
                par2.ParameterName = "@numreg";
                par2.Value = entity.NumReg;
                cmd.Parameters.Add(par2);

                using (var r = cmd.ExecuteReader())
                {
                    if (r.Read())
                    {
                        // If several state rows share the GUID, only the first one returned is
                        // used.
                        entity.StatoRDA = r.GetInt16(r.GetOrdinal("CO4H_IDSTATO_CO4C"));
                    }
                }
            }
        }

        /*
        * METTE DA PARTE LA PARID SE IN VisTa - Documenti MG ESISTE UNA RIGA CHE SODDISFA QUESTE CONDIZIONI:
        * DITTA=DITTA e
        * Tipologia = CODICE_TIPO_DOCUMENTO e
        * CODICE_CLIENTE_FORNITORE = CODICE_CLIENTE_FORNITORE e
        * DATAINIZIOVALIDITA <= DATADOC <= DATAFINEVALIDITA
        */
        internal int GetCodiceAnagraficaUfficioPA(DocumentoTestataMG doc)
        {
            // Returns CG16_CODICE from the first view row matching the company, TipoCf and CliFor
            // whose validity range contains Datadoc, or 0 when none matches.
            // doc.ClienteFornitoreMG must be set, because its TipoCf and CliFor are read below.
            int codice = 0;
            ISession session = FrameworkServices.Session;
            IConnectionProvider cp = session.ConnectionProvider;
            using (IWrappedConnectionProvider wrapped = cp.Wrap())
            {
                IDbConnection dbConnection = wrapped.Connection;
                var cmd = dbConnection.CreateCommand();
                // WITH (NOLOCK) reads without taking shared locks, so rows from uncommitted
                // transactions can be returned.
                cmd.CommandText =
@"SELECT CG16_CODICE FROM VCG16_CG44_ALLADATA WITH (NOLOCK) 
where VCG16_44_CF_DITTA = @ditta
and VCG16_44_CF_TIPOCF = @tipocf
and VCG16_44_CF_CLIFOR = @clifor
and DATAINIZIOVALIDITA <= @data and DATAFINEVALIDITA >= @data";

                var par1 = cmd.CreateParameter();
                par1.ParameterName = "@ditta";
                par1.Value = doc.Ditta;
                cmd.Parameters.Add(par1);

                var par2 = cmd.CreateParameter();
                par2.ParameterName = "@tipocf";
                par2.Value = doc.ClienteFornitoreMG.TipoCf;
                cmd.Parameters.Add(par2);

                var par3 = cmd.CreateParameter();
                par3.ParameterName = "@clifor";
                par3.Value = doc.ClienteFornitoreMG.CliFor;
                cmd.Parameters.Add(par3);

                var par4 = cmd.CreateParameter();
                par4.ParameterName = "@data";
                // @data is bound once and used for both bounds, which are inclusive; for example,
                // a Datadoc equal to DATAFINEVALIDITA still matches.
                par4.Value = doc.Datadoc;
                cmd.Parameters.Add(par4);

                using (var r = cmd.ExecuteReader())
                {
                    if (r.Read())
                    {
                        codice = r.GetInt32(0);
                    }
                }
            }

            return codice;
        }

        /// <summary>
        /// Maps the entity descriptor name to the numeric entity code that the state procedures
        /// take: DocumentoTestataMG gives 7, DocumentoCorpo gives 8, and any other name gives 0.
        /// </summary>
        private int GetEntityCode(BaseEntity entity)
        {
            int code = 0;

            switch (entity.CurrentEntityDescriptor.EntityName)
            {
                case "DocumentoTestataMG":
                    code = 7;
                    break;
                case "DocumentoCorpo":
                    code = 8;
                    break;
            }

            return code;
        }

        internal void UpdateStatoRDA(DocumentoTestataMG entity, int batchMode = 0)
        {
            int entityCode;
            short codiceFlusso;
            short codiceStato;
            bool isDefault;
            /* info flusso che trovo (attivato da documento) */
            short idFlussoDaDoc;

            entityCode = GetEntityCode(entity);
            this.GetInfoStatiFromCodDoc(entity, entityCode, out idFlussoDaDoc); /* mi torna il flusso che ha attivato quel documento */

            // Passing idFlussoDaDoc makes the procedure start from the flow the document already
            // activated; with 0, the procedure looks the flow up itself.
            this.GetStatoAttualeODefault(entity, out entityCode, out codiceFlusso, out codiceStato,
                                   out isDefault, idFlussoDaDoc);

            /* info stato originale */
            if (codiceFlusso == 0)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Nessun flusso trovato per il tipo documento {0}. Nessuno stato verrà aggiornato!",
                        entity.AnagraficaDocumentoDittaMG.CodDocumMg36);
                }
                return;
            }

            decimal codDitta = decimal.Parse(((IClientSession)(FrameworkServices.Session)).UserConfiguration.CompanyCode);
            IConnectionProvider cp = FrameworkServices.Session.ConnectionProvider;
            using (IWrappedConnectionProvider wrapped = cp.Wrap())
            {
                IDbConnection dbConnection = wrapped.Connection;
                /* mi creo riempio e passo una #tabella alla Store Procedure */
                var cmdPriming = dbConnection.CreateCommand();
                cmdPriming.CommandType = CommandType.Text;
                // Creates an empty #CO4H_STATIATTUALI with the real table's columns (WHERE 1 = 0
                // copies the structure only), unless this connection already has one. Local temp
                // tables belong to their connection, so every step below must run on this same
                // wrapped connection.
                cmdPriming.CommandText =
@"if not exists (select TOP 1 1 from tempdb..sysobjects where id = object_id(N'tempdb..#CO4H_STATIATTUALI')) 
 SELECT * INTO #CO4H_STATIATTUALI FROM CO4H_STATIATTUALI WHERE 1 = 0";
                cmdPriming.ExecuteNonQuery();

                cmdPriming = dbConnection.CreateCommand();
                cmdPriming.CommandType = CommandType.Text;
                // The column is added only when a temp table that survived on this connection
                // does not have it yet.
                cmdPriming.CommandText =
@"if COL_LENGTH('tempdb..#CO4H_STATIATTUALI', 'CO4H_SESSIONE') IS NULL ALTER TABLE #CO4H_STATIATTUALI ADD CO4H_SESSIONE VARCHAR(50) NULL DEFAULT ''";
                cmdPriming.ExecuteNonQuery();

                cmdPriming = dbConnection.CreateCommand();
                cmdPriming.CommandType = CommandType.Text;
                // When it is created here, the deleted-rows table is cloned from the temp table
                // after the column step, so it also carries CO4H_SESSIONE.
                cmdPriming.CommandText =
@" if not exists (select TOP 1 1 from tempdb..sysobjects where id = object_id(N'tempdb..#CO4H_STATIATTUALI_DELETED'))
  SELECT * INTO #CO4H_STATIATTUALI_DELETED FROM #CO4H_STATIATTUALI WHERE 1 = 0";
                cmdPriming.ExecuteNonQuery();

                // The reader from this select is disposed at once.
                cmdPriming = dbConnection.CreateCommand();
                cmdPriming.CommandType = CommandType.Text;
                var tabName = "#CO4H_STATIATTUALI";
                cmdPriming.CommandText = "select * from " + tabName;
                cmdPriming.ExecuteReader().Dispose();

                var cmd = dbConnection.CreateCommand();
                // The procedure runs on the same connection after priming, so it can see the temp
                // tables created above.
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPCO_SETFLUSSOSTATO";
                var par = cmd.CreateParameter();
                par.ParameterName = "@GUID";
                par.Value = entity.Do11Guid;
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@CODFLUSSO";
                par.Value = codiceFlusso;
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@CODSTATO";
                par.Value = entity.StatoRDA.Value;
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@IDUTENTE";
                par.Value = ((IClientSession)(FrameworkServices.Session)).UserAccount.UserId;
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@INDTIPOSET"; /* batch o singola */
                par.Value = batchMode;
                // The type is declared as Int16 so the int batchMode goes out as a 16-bit value;
                // the default of 0 is used when the caller passes no mode.
                par.DbType = DbType.Int16;
                cmd.Parameters.Add(par);

                /* codice di ritorno fisso */
                par = cmd.CreateParameter();
                par.ParameterName = "@RETURN_VALUE";
                par.DbType = DbType.Int32;
                par.Direction = ParameterDirection.ReturnValue;
                cmd.Parameters.Add(par);

                cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Calls SPCO_GETSTATOATTUALEODEFAULT with the entity's GUID, entity code and company, and
        /// returns the flow, the state and the default flag from its output parameters. Unlike most
        /// methods here, it takes its connection and company from ServerSession.Current rather than
        /// FrameworkServices.Session.
        /// </summary>
        internal void GetStatoAttualeODefault(BaseEntity entity, out int entityCode, out short idFlusso, out short idStato,
                                       out bool isDefault, short idFlussoSuggerito = 0 /* potrebbe essere già il documento */)
        {
            idFlusso = 0;
            idStato = 0;
            isDefault = false;

            entityCode = GetEntityCode(entity);

            IConnectionProvider cp = SolraDex.AlyCE.Common.Authentication.ServerSession.Current.ConnectionProvider;
            using (IWrappedConnectionProvider wrapped = cp.Wrap())
            {
                IDbConnection dbConnection = wrapped.Connection;
                var cmd = dbConnection.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPCO_GETSTATOATTUALEODEFAULT";
                var par = cmd.CreateParameter();
                par.ParameterName = "@GUID";
                par.Value = GetGuidFromEntity(entity);
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@ENTITA";
                par.Value = entityCode;
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@DITTA";
                par.Value = decimal.Parse(((SolraDex.AlyCE.Common.Authentication.Session)(SolraDex.AlyCE.Common.Authentication.ServerSession.Current)).UserConfiguration.CompanyCode);
                cmd.Parameters.Add(par);

                var outPar = cmd.CreateParameter();
                outPar.ParameterName = "@CODFLUSSO";
                // With a suggested flow, @CODFLUSSO is sent in and read back as InputOutput, and
                // its type is inferred from the short value. Otherwise it is output only and typed
                // Int16 explicitly, since there is no value to infer the type from.
                if (idFlussoSuggerito != 0) /* ha un documento che ha già attivato un flusso, useremo quello !! */
                {
                    outPar.Value = idFlussoSuggerito;
                    outPar.Direction = ParameterDirection.InputOutput;
                }
                else
                {
                    outPar.DbType = DbType.Int16;
                    outPar.Direction = ParameterDirection.Output;
                }
                cmd.Parameters.Add(outPar);

                var outPar1 = cmd.CreateParameter();
                outPar1.ParameterName = "@CODSTATO";
                outPar1.DbType = DbType.Int16;
                outPar1.Direction = ParameterDirection.Output;
                cmd.Parameters.Add(outPar1);

                var outPar2 = cmd.CreateParameter();
                outPar2.ParameterName = "@ISDEFAULT";
                outPar2.DbType = DbType.Int16;
                outPar2.Direction = ParameterDirection.Output;
                cmd.Parameters.Add(outPar2);

                cmd.ExecuteNonQuery();

                // The outputs are read through ToString and parsed, so an output left as DBNull
                // (whose text is empty) makes short.Parse throw a FormatException.
                idFlusso = short.Parse(outPar.Value.ToString());
                idStato = short.Parse(outPar1.Value.ToString());
                // The flag is true only when the output's text is exactly "1"; 0, any other
                // number, or DBNull gives false.
                isDefault = outPar2.Value.ToString().Equals("1");
            }
        }

        /// <summary>
        /// Calls SPCO_GETINFOSTATIFROMCODDOC with the entity code, the company, the document code
        /// DocumMg36, the entity GUID and the current user id. It returns CO4B_IDFLUSSO from the
        /// first result row, or 0 when no row comes back.
        /// </summary>
        private void GetInfoStatiFromCodDoc(BaseEntity entity, int entityCode, out short idFlusso)
        {
            idFlusso = 0;

            IConnectionProvider cp = SolraDex.AlyCE.Common.Authentication.ServerSession.Current.ConnectionProvider;
            using (IWrappedConnectionProvider wrapped = cp.Wrap())
            {
                IDbConnection dbConnection = wrapped.Connection;
                var cmd = dbConnection.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPCO_GETINFOSTATIFROMCODDOC";

                var par = cmd.CreateParameter();
                par.ParameterName = "@ENTITA";
                par.Value = entityCode;
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@DITTA";
                par.Value = decimal.Parse(((SolraDex.AlyCE.Common.Authentication.Session)(SolraDex.AlyCE.Common.Authentication.ServerSession.Current)).UserConfiguration.CompanyCode);
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@CODICEDOC";
                // For a header (code 7), DocumMg36 is read from the entity itself. For any other
                // code, such as 8 for a row, it is read from ParentEntity, which must then be set
                // and implement IGetPropertyValue for the cast to succeed.
                if (entityCode == 7)
                {
                    par.Value = entity.GetPropertyValue("DocumMg36");
                }
                else
                {
                    par.Value = ((SolraDex.AlyCE.Shared.IGetPropertyValue)entity.ParentEntity).GetPropertyValue("DocumMg36");
                }
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@GUID";
                par.Value = GetGuidFromEntity(entity);
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@IDUTENTECORRENTE";
                par.Value = ((SolraDex.AlyCE.Common.Authentication.Session)(SolraDex.AlyCE.Common.Authentication.ServerSession.Current)).UserAccount.UserId;
                cmd.Parameters.Add(par);

                // Because this reader is in a using block, it is closed before the method
                // returns.
                using (var r = cmd.ExecuteReader())
                {
                    /* Deve tornare sicuramente un valore, dato che cercciamo il default */
                    if (r.Read())
                    {
                        idFlusso = r.GetInt16(r.GetOrdinal("CO4B_IDFLUSSO"));

                    }
                }
            }
        }

        /// <summary>
        /// Reads the GUID that links the entity to its "StatoAttualeCO" relation. The result is
        /// Guid.Empty when there is no such relation or the key is null. More than one such
        /// relation, or a composite key, makes Single/SingleOrDefault throw.
        /// </summary>
        private Guid GetGuidFromEntity(BaseEntity entity)
        {
            var relationDescriptor = entity.CurrentEntityDescriptor.InternalRelations.SingleOrDefault(r => r.DependentEntityDescriptor.EntityName.Equals("StatoAttualeCO"));
            
            if (relationDescriptor == null)
            {
                return Guid.Empty;
            }

            var propertyDescriptor = relationDescriptor.PrincipalAssociationProperties.Single();
            var obj = entity.GetPropertyValue(propertyDescriptor.PropertyName);

            if (obj == null)
            {
                return Guid.Empty;
            }

            // Guid.Parse accepts the value's text in any standard GUID format; any other text
            // throws a FormatException.
            return Guid.Parse(obj.ToString());
        }

        /// <summary>
        /// Asks SPCO_GETDEFAULTFLUSSOSTATOFROMCODDOC for the default flow and state of a document
        /// code, always passing entity code 7 and the client session's company.
        /// </summary>
        internal void GetDefaultFlussoStato(string codiceDocumento, out short idFlusso, out short idStato)
        {
            idFlusso = 0;
            idStato = 0;

            ISession session = FrameworkServices.Session;
            IConnectionProvider cp = session.ConnectionProvider;
            using (IWrappedConnectionProvider wrapped = cp.Wrap())
            {
                IDbConnection dbConnection = wrapped.Connection;
                var cmd = dbConnection.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPCO_GETDEFAULTFLUSSOSTATOFROMCODDOC";

                var par = cmd.CreateParameter();
                par.ParameterName = "@ENTITA";
                par.Value = 7;
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@DITTA";
                par.Value = decimal.Parse(((IClientSession)(FrameworkServices.Session)).UserConfiguration.CompanyCode);
                cmd.Parameters.Add(par);

                par = cmd.CreateParameter();
                par.ParameterName = "@CODICEDOC";
                par.Value = codiceDocumento;
                cmd.Parameters.Add(par);

                var outPar = cmd.CreateParameter();
                outPar.ParameterName = "@CODFLUSSO";
                outPar.DbType = DbType.Int16;
                outPar.Direction = ParameterDirection.Output;
                cmd.Parameters.Add(outPar);

                var outPar1 = cmd.CreateParameter();
                outPar1.ParameterName = "@CODSTATO";
                outPar1.DbType = DbType.Int16;
                outPar1.Direction = ParameterDirection.Output;
                cmd.Parameters.Add(outPar1);

                var outPar2 = cmd.CreateParameter();
                outPar2.ParameterName = "@TROVATO";
                outPar2.DbType = DbType.Int16;
                outPar2.Direction = ParameterDirection.Output;
                cmd.Parameters.Add(outPar2);

                cmd.ExecuteNonQuery();

                // For example, @TROVATO 1 with flow 3 and state 5 gives idFlusso 3 and idStato 5.
                // @TROVATO 0 leaves both at 0 without reading the other outputs.
                if (Convert.ToInt32(outPar2.Value) != 0)
                {
                    idFlusso = short.Parse(outPar.Value.ToString());
                    idStato = short.Parse(outPar1.Value.ToString());
                }
            }
        }

        /// <summary>
        /// Runs SPCO_CONFERMAMODIFICHESTATI with no parameters on a wrapped connection from the
        /// session, so what it acts on is decided by the procedure alone.
        /// </summary>
        internal void ConfermaModificheStati()
        {
            IConnectionProvider cp = FrameworkServices.Session.ConnectionProvider;
            using (IWrappedConnectionProvider wrapped = cp.Wrap())
            {
                IDbConnection dbConnection = wrapped.Connection;
                var cmd = dbConnection.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPCO_CONFERMAMODIFICHESTATI";
                cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Rileva tutti gli stati (i non bloccante e applicabili al tipo documento) disponibili in un giro lavorativo ignorando le regole
        /// </summary>
        /// <param name="isTestata">
        /// True se passo la testata documento
        /// </param>
        /// <param name="tipoDocumento">
        /// Filtro sul coodice tipo documento
        /// </param>
        /// 
        /// <returns></returns>
        internal SolraDex.AlyCE.Protocol.RangeValueCollection GetAllDocumentStatesIgnoringRules(bool isTestata, decimal tipoDocumento)
        {
            // Header rows use entity code 7 and body rows use 8, the same codes GetEntityCode
            // returns.
            int entityCode = isTestata ? 7 : 8;
            SolraDex.AlyCE.Protocol.RangeValueCollection result = new AlyCE.Protocol.RangeValueCollection();

            ISession session = FrameworkServices.Session;
            IConnectionProvider cp = session.ConnectionProvider;
            using (IWrappedConnectionProvider wrapped = cp.Wrap())
            {
                IDbConnection dbConnection = wrapped.Connection;
                var cmd = dbConnection.CreateCommand();
                // States come only from active flows (CO4N_FLGATTIVO = 1) for the entity code,
                // joined through the flow-state link. They are further limited to entity filters
                // of type 1 to 4 on the given document type.
                cmd.CommandText =
@"SELECT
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

                var par1 = cmd.CreateParameter();
                par1.ParameterName = "@code";
                par1.Value = entityCode;
                cmd.Parameters.Add(par1);

                var par2 = cmd.CreateParameter();
                par2.ParameterName = "@tipodoc";
                par2.Value = tipoDocumento;
                cmd.Parameters.Add(par2);

                using (var r = cmd.ExecuteReader())
                {
                    while (r.Read())
                    {
                        short idStato = r.GetInt16(r.GetOrdinal("CO4C_IDSTATO"));
                        byte indTipoStato = r.GetByte(r.GetOrdinal("CO4C_INDTIPOSTATO"));
                        string descrizione = r.GetString(r.GetOrdinal("CO4C_DESCRIZIONE"));

                        SolraDex.AlyCE.Dal.RangeValueState state = new AlyCE.Dal.RangeValueState();
                        state.Code = idStato.ToString();
                        state.Value = idStato.ToString();
                        state.Description = descrizione;

                        state.IndTipoStato = indTipoStato;

                        // The same state can appear in several joined rows, one per matching flow
                        // or filter; the Contains check guards against adding repeats to the
                        // result.
                        if (!result.Contains(state))
                            result.Add(state);
                    }
                }
            }
            return result;
        }
        #endregion

		protected override string MetaDataBizName
		{
			get
			{
				return "DocumentoTestataMGBiz";
			}
		}
    }
}
