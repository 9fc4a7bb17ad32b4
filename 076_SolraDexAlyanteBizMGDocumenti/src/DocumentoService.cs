namespace SolraDex.Alyante.Biz.MG_Documenti
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Globalization;
    using System.Linq;
    using System.Text;
    using SolraDex.Alyante.MG_Documenti;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Shared.Diagnostics;

    /// <summary>
    /// The document engine that BizFactory.CreateService&lt;IDocumentoService&gt; finds in this
    /// assembly: it keeps the recordsets of one warehouse document (header DO11, totals, accompanying
    /// data, header extensions, lines DO30 and their children) in memory, lets the biz add, open,
    /// change and delete their records field by field, recalculates the line amounts and the totals,
    /// and writes the document to its tables with parameters when the header is updated: a new
    /// document first gets its registration number (CO99_MASTERDOC) and, when asked, its number from
    /// its numbering (SPCO_GETNUMDOC). Deleting a document removes its rows at once.
    /// The pricing, VAT, commission, kit, INTRA and price-list rules of the full engine are not
    /// rebuilt: the values the biz sets are kept as they are given.
    /// </summary>
    public partial class DocumentoService : IDocumentoService, IServiceActivation, IDisposable
    {
        private static readonly ILogManager Logger = FrameworkServices.Logger;

        private readonly Dictionary<RecordsetType, DocumentoRecordset> _recordsets = new Dictionary<RecordsetType, DocumentoRecordset>();
        private DocumentoServiceConfigurations _configs;
        private bool _suggerisciNumero;
        private long _stato;
        private string _statoDesc = string.Empty;
        private bool _ricalcolaPrezziParametrico;
        private bool _codiceIvaManuale;
        private bool _disabilitaLogListiniP;

        public int RegistraIntra { get; set; }

        #region Recordsets

        public void Initialize(DocumentoServiceConfigurations configs)
        {
            if (configs == null)
            {
                throw new ArgumentNullException("configs");
            }
            _configs = configs;
            Clear();
        }

        private void Clear()
        {
            _recordsets.Clear();
            foreach (var info in DocumentoRecordsetInfo.Each)
            {
                _recordsets[info.Type] = new DocumentoRecordset(info);
            }
            _stato = 0;
            _statoDesc = string.Empty;
        }

        private decimal Ditta
        {
            get
            {
                if (_configs == null)
                {
                    throw new InvalidOperationException("DocumentoService is not initialized");
                }
                return _configs.Ditta;
            }
        }

        private DocumentoRecordset Rs(RecordsetType type)
        {
            var info = DocumentoRecordsetInfo.Of(type);
            if (_configs == null) throw new InvalidOperationException("DocumentoService is not initialized");
            return _recordsets[info.Type];
        }

        private DocumentoRecordset Testata { get { return Rs(RecordsetType.RstDocTestata); } }

        private DocumentoRecordset Corpo { get { return Rs(RecordsetType.RstDocCorpo); } }

        private DocumentoRow Row(RecordsetType type)
        {
            var row = Rs(type).Current;
            if (row == null)
            {
                throw new InvalidOperationException(string.Format("No current record in recordset '{0}'", DocumentoRecordsetInfo.Of(type).Table));
            }
            return row;
        }

        /// <summary>Sets a field of the current record, column named by its suffix after the table prefix.</summary>
        private void Set(RecordsetType type, string column, object value)
        {
            Row(type)[DocumentoRecordsetInfo.Of(type).Prefix + "_" + column] = value;
        }

        /// <summary>The current record of a header extension, added when the document has none.</summary>
        private void SetOrAdd(RecordsetType type, string column, object value)
        {
            if (Rs(type).Current == null) AddNew(type, false);
            Set(type, column, value);
        }

        /// <summary>
        /// A new record with the keys of the document (and of the current line), numbered by its
        /// progressive; with alreadyAddNew the current record, if any, stays the one edited.
        /// </summary>
        private DocumentoRow AddNew(RecordsetType type, bool alreadyAddNew)
        {
            var rs = Rs(type);
            if (alreadyAddNew && rs.Current != null) return rs.Current;
            var info = rs.Info;
            var header = Row(RecordsetType.RstDocTestata);
            var row = rs.Add();
            row[info.Ditta] = Ditta;
            row[info.NumReg] = header["DO11_NUMREG_CO99"];
            if (info.PerLine) row[info.ProgRiga] = Row(RecordsetType.RstDocCorpo)["DO30_PROGRIGA"];
            if (info.Progressive != null) row[info.Progressive] = rs.Next(info.Progressive);
            return row;
        }

        private void DeleteCurrent(RecordsetType type)
        {
            var rs = Rs(type);
            rs.Delete(Row(type));
        }

        /// <summary>Shows the children of the line in the recordsets of the lines.</summary>
        private void FilterLineChildren(object progRiga)
        {
            foreach (var rs in _recordsets.Values.Where(r => r.Info.PerLine))
            {
                rs.FilterLine(progRiga);
            }
        }

        public int GetRecordCount(RecordsetType rsType)
        {
            return Rs(rsType).Visible.Count();
        }

        public void SetFieldValue(RecordsetType rsType, string fieldName, object value)
        {
            Row(rsType)[fieldName] = value;
        }

        public object GetFieldValue(RecordsetType rsType, string fieldName)
        {
            var row = Rs(rsType).Current;
            return row == null ? null : row[fieldName];
        }

        public object GetBookmark(RecordsetType rsType)
        {
            return Rs(rsType).Current;
        }

        public void RecordsetFind(RecordsetType rsType, string criteria)
        {
            var rs = Rs(rsType);
            var row = rs.Find(criteria);
            if (row != null) rs.Current = row;
        }

        public bool RecordsetRecordExists(RecordsetType rsType, string criteria)
        {
            return Rs(rsType).Find(criteria) != null;
        }

        public void RecordsetFilter(RecordsetType rsType, object filter)
        {
            Rs(rsType).Filter(Convert.ToString(filter, CultureInfo.InvariantCulture));
        }

        public void RecordsetResetFilter(RecordsetType rsType)
        {
            Rs(rsType).ResetFilter();
        }

        /// <summary>Replaces the records of a recordset with the rows that the statement reads.</summary>
        public void SetNewRecordset(RecordsetType rsType, string sql)
        {
            var rs = Rs(rsType);
            rs.Rows.Clear();
            using (var wrapped = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                Load(wrapped.Connection, rs, sql, new Dictionary<string, object>());
            }
        }

        private static void Load(IDbConnection connection, DocumentoRecordset rs, string sql, IDictionary<string, object> parameters)
        {
            using (var cmd = connection.CreateCommand())
            {
                cmd.CommandText = sql;
                foreach (var p in parameters) AddParameter(cmd, p.Key, p.Value);
                using (var reader = cmd.ExecuteReader())
                {
                    while (reader.Read())
                    {
                        var row = new DocumentoRow { State = DocumentoRowState.Unchanged };
                        for (int i = 0; i < reader.FieldCount; i++)
                        {
                            row.Values[reader.GetName(i)] = reader.IsDBNull(i) ? null : reader.GetValue(i);
                        }
                        rs.Rows.Add(row);
                    }
                }
            }
            rs.Current = rs.Visible.FirstOrDefault();
        }

        private static void AddParameter(IDbCommand cmd, string name, object value)
        {
            var p = cmd.CreateParameter();
            p.ParameterName = name;
            p.Value = value ?? DBNull.Value;
            cmd.Parameters.Add(p);
        }

        #endregion

        #region Header

        public void AddNewDocTestata(bool alreadyAddNew = false, bool addNewChilds = true, bool suggerisciNumeroDocumento = true)
        {
            if (alreadyAddNew && Testata.Current != null) return;
            Clear();
            var row = Testata.Add();
            row["DO11_DITTA_CG18"] = Ditta;
            row["DO11_DOCUM_MG36"] = _configs.CodiceDocumento;
            row["DO11_GUID"] = Guid.NewGuid();
            row["DO11_DATAREG"] = DateTime.Today;
            row["DO11_DATADOC"] = DateTime.Today;
            row["DO11_ANNODOC"] = DateTime.Today.Year;
            row["DO11_NUMDOC"] = 0;
            row["DO11_SEZDOC"] = string.Empty;
            ApplyDocumentTypeDefaults(row);
            _suggerisciNumero = suggerisciNumeroDocumento;
            if (addNewChilds) AddNew(RecordsetType.RstDocTotali, false);
        }

        /// <summary>
        /// The defaults of the document type for the company: its type and subtype, its section, its
        /// warehouse and whether its documents go to customers or to suppliers.
        /// </summary>
        private void ApplyDocumentTypeDefaults(DocumentoRow row)
        {
            using (var wrapped = FrameworkServices.Session.ConnectionProvider.Wrap())
            using (var cmd = wrapped.Connection.CreateCommand())
            {
                cmd.CommandText = "SELECT MG36_TIPODOC, MG36_STIPODOC, MG36_INDCLIFOR, MG3G_SEZDEFAULT, MG3G_DEPDEFAULT_MG58 FROM MG36_DOCUMENTI INNER JOIN MG3G_DOCDITTA ON MG3G_CODDOCUM_MG36 = MG36_CODDOCUM AND MG3G_INDSTAPER_MG36 = MG36_INDSTAPER WHERE MG3G_DITTA_CG18 = @ditta AND MG36_CODDOCUM = @documento";
                AddParameter(cmd, "@ditta", Ditta);
                AddParameter(cmd, "@documento", _configs.CodiceDocumento);
                using (var reader = cmd.ExecuteReader())
                {
                    if (!reader.Read()) return;
                    for (int i = 0; i < reader.FieldCount; i++)
                    {
                        if (reader.IsDBNull(i)) continue;
                        switch (reader.GetName(i).ToUpperInvariant())
                        {
                            case "MG36_TIPODOC": row["DO11_TIPODOC"] = reader.GetValue(i); break;
                            case "MG36_STIPODOC": row["DO11_STIPODOC"] = reader.GetValue(i); break;
                            case "MG36_INDCLIFOR": row["DO11_TIPOCF_CG44"] = reader.GetValue(i); break;
                            case "MG3G_SEZDEFAULT": row["DO11_SEZDOC"] = reader.GetValue(i); break;
                            case "MG3G_DEPDEFAULT_MG58": row["DO11_CODDEP"] = reader.GetValue(i); break;
                        }
                    }
                }
            }
        }

        /// <summary>Reads the headers of the company that the condition selects.</summary>
        public void OpenDocTestata(string strAppendToWhere)
        {
            Clear();
            using (var wrapped = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                Load(wrapped.Connection, Testata, string.Format("SELECT * FROM DO11_DOCTESTATA WHERE DO11_DITTA_CG18 = @ditta AND ({0})", strAppendToWhere),
                    new Dictionary<string, object> { { "@ditta", Ditta } });
            }
        }

        /// <summary>
        /// Makes the document of the registration number the current one (reading it when it is not
        /// open) and, with openChilds, reads all its records.
        /// </summary>
        public void ModifyDocTestata(string numeroRegistrazione, bool openChilds = true)
        {
            using (var wrapped = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                var keys = new Dictionary<string, object> { { "@ditta", Ditta }, { "@numreg", numeroRegistrazione } };
                var header = Testata.Rows.FirstOrDefault(r => string.Equals(Convert.ToString(r["DO11_NUMREG_CO99"]).Trim(), (numeroRegistrazione ?? string.Empty).Trim()));
                if (header == null)
                {
                    Load(wrapped.Connection, Testata, "SELECT * FROM DO11_DOCTESTATA WHERE DO11_DITTA_CG18 = @ditta AND DO11_NUMREG_CO99 = @numreg", keys);
                    header = Testata.Rows.FirstOrDefault(r => string.Equals(Convert.ToString(r["DO11_NUMREG_CO99"]).Trim(), (numeroRegistrazione ?? string.Empty).Trim()));
                }
                if (header == null)
                {
                    throw new InvalidOperationException(string.Format("Documento '{0}' non trovato", numeroRegistrazione));
                }
                Testata.Current = header;
                if (!openChilds) return;
                foreach (var rs in _recordsets.Values.Where(r => r.Info.Type != RecordsetType.RstDocTestata))
                {
                    rs.Rows.Clear();
                    Load(wrapped.Connection, rs, string.Format("SELECT * FROM {0} WHERE {1} = @ditta AND {2} = @numreg", rs.Info.Table, rs.Info.Ditta, rs.Info.NumReg), keys);
                }
                FilterLineChildren(Corpo.Current == null ? null : Corpo.Current["DO30_PROGRIGA"]);
            }
        }

        /// <summary>Writes the document to its tables (only the header without updateChilds).</summary>
        public void UpdateDocTestata(bool alreadyUpdate = false, bool updateChilds = true)
        {
            var header = Row(RecordsetType.RstDocTestata);
            using (var wrapped = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                var connection = wrapped.Connection;
                if (header.State == DocumentoRowState.New)
                {
                    if (_suggerisciNumero && Convert.ToDecimal(header["DO11_NUMDOC"] ?? 0m) == 0)
                    {
                        header["DO11_NUMDOC"] = NextNumeroDocumento(connection, header);
                    }
                    var numReg = NewNumeroRegistrazione(connection);
                    foreach (var rs in _recordsets.Values)
                    {
                        foreach (var row in rs.Rows)
                        {
                            row[rs.Info.NumReg] = numReg;
                            row[rs.Info.Ditta] = Ditta;
                        }
                    }
                }

                var order = updateChilds ? _recordsets.Values.ToList() : new List<DocumentoRecordset> { Testata };
                // Records that go are deleted from the lines upwards, the others written from the
                // header downwards.
                foreach (var rs in Enumerable.Reverse(order))
                {
                    foreach (var row in rs.Rows.Where(r => r.State == DocumentoRowState.Deleted).ToList())
                    {
                        Execute(connection, Delete(rs.Info, row));
                        rs.Rows.Remove(row);
                    }
                }
                foreach (var rs in order)
                {
                    foreach (var row in rs.Rows)
                    {
                        if (row.State == DocumentoRowState.New) Execute(connection, Insert(rs.Info, row));
                        else if (row.State == DocumentoRowState.Modified && row.Changed.Count > 0) Execute(connection, Update(rs.Info, row));
                        row.State = DocumentoRowState.Unchanged;
                        row.Changed.Clear();
                    }
                }
            }
            _stato = 0;
            _statoDesc = string.Empty;
        }

        /// <summary>
        /// The next number of the document's numbering (SPCO_GETNUMDOC) for its company, year,
        /// section and numbering type (the one of the header, or its document type).
        /// </summary>
        private decimal NextNumeroDocumento(IDbConnection connection, DocumentoRow header)
        {
            using (var cmd = connection.CreateCommand())
            {
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPCO_GETNUMDOC";
                AddParameter(cmd, "@DITTA", Ditta);
                AddParameter(cmd, "@ANNO", header["DO11_ANNODOC"]);
                AddParameter(cmd, "@SEZIONALE", header["DO11_SEZDOC"] ?? string.Empty);
                AddParameter(cmd, "@TIPO_DOCUMENTO", header["DO11_TIPODOCNUMERAZ"] ?? header["DO11_TIPODOC"]);
                AddParameter(cmd, "@DATA_DOCUMENTO_AGG", header["DO11_DATADOC"]);
                var numero = Output(cmd, "@NUMERO_DOCUMENTO", DbType.Decimal, ParameterDirection.Output);
                Output(cmd, "@TIPO_DOCUMENTO_RIFERIMENTO", DbType.Decimal, ParameterDirection.Output);
                var result = Output(cmd, "@RETURN_VALUE", DbType.Int32, ParameterDirection.ReturnValue);
                cmd.ExecuteNonQuery();
                if (result.Value != null && !(result.Value is DBNull) && Convert.ToInt32(result.Value, CultureInfo.InvariantCulture) != 0)
                {
                    throw new InvalidOperationException(string.Format("SPCO_GETNUMDOC returned {0}", result.Value));
                }
                return Number(numero.Value is DBNull ? null : numero.Value);
            }
        }

        private static IDbDataParameter Output(IDbCommand cmd, string name, DbType type, ParameterDirection direction)
        {
            var p = cmd.CreateParameter();
            p.ParameterName = name;
            p.DbType = type;
            p.Direction = direction;
            cmd.Parameters.Add(p);
            return p;
        }

        /// <summary>The registration of a new document: the next number of CO99_MASTERDOC, stored with its creator and group.</summary>
        private static string NewNumeroRegistrazione(IDbConnection connection)
        {
            var user = ((IClientSession)FrameworkServices.Session).UserAccount;
            using (var cmd = connection.CreateCommand())
            {
                cmd.CommandText = @"DECLARE @NUMREG DECIMAL(12, 0);
SELECT @NUMREG = ISNULL(MAX(CO99_NUMREG), 0) + 1 FROM CO99_MASTERDOC WITH (UPDLOCK, HOLDLOCK);
INSERT INTO CO99_MASTERDOC (CO99_NUMREG, CO99_UTENTECRE, CO99_GRUPPOCRE, CO99_DATACRE, CO99_UTENTEVAR, CO99_GRUPPOVAR, CO99_DATAVAR) VALUES (@NUMREG, @utente, @gruppo, @data, @utente, @gruppo, @data);
SELECT @NUMREG AS CO99_NUMREG";
                AddParameter(cmd, "@utente", user == null ? null : user.UserName);
                AddParameter(cmd, "@gruppo", user == null || user.UserGroup == null ? null : user.UserGroup.Code);
                AddParameter(cmd, "@data", DateTime.Now);
                var value = cmd.ExecuteScalar();
                if (value == null || value is DBNull)
                {
                    throw new InvalidOperationException("No registration number for the new document");
                }
                return Convert.ToDecimal(value, CultureInfo.InvariantCulture).ToString("0", CultureInfo.InvariantCulture);
            }
        }

        private static void Execute(IDbConnection connection, Tuple<string, IDictionary<string, object>> statement)
        {
            if (Logger.IsDebugEnabled()) Logger.Debug("DocumentoService: {0}", statement.Item1);
            using (var cmd = connection.CreateCommand())
            {
                cmd.CommandText = statement.Item1;
                foreach (var p in statement.Item2) AddParameter(cmd, p.Key, p.Value);
                cmd.ExecuteNonQuery();
            }
        }

        private static Tuple<string, IDictionary<string, object>> Insert(DocumentoRecordsetInfo info, DocumentoRow row)
        {
            var columns = row.Values.Keys.Where(k => k.StartsWith(info.Prefix + "_", StringComparison.OrdinalIgnoreCase)).ToList();
            var parameters = new Dictionary<string, object>();
            for (int i = 0; i < columns.Count; i++) parameters["@p" + i] = row[columns[i]];
            var sql = string.Format("INSERT INTO {0} ({1}) VALUES ({2})", info.Table, string.Join(", ", columns), string.Join(", ", parameters.Keys));
            return Tuple.Create(sql, (IDictionary<string, object>)parameters);
        }

        private static Tuple<string, IDictionary<string, object>> Update(DocumentoRecordsetInfo info, DocumentoRow row)
        {
            var parameters = new Dictionary<string, object>();
            var set = new List<string>();
            foreach (var column in row.Changed.Where(c => !info.Keys.Contains(c, StringComparer.OrdinalIgnoreCase)))
            {
                var name = "@p" + parameters.Count;
                parameters[name] = row[column];
                set.Add(column + " = " + name);
            }
            var sql = string.Format("UPDATE {0} SET {1} WHERE {2}", info.Table, string.Join(", ", set), Where(info, row, parameters));
            return Tuple.Create(sql, (IDictionary<string, object>)parameters);
        }

        private static Tuple<string, IDictionary<string, object>> Delete(DocumentoRecordsetInfo info, DocumentoRow row)
        {
            var parameters = new Dictionary<string, object>();
            var sql = string.Format("DELETE FROM {0} WHERE {1}", info.Table, Where(info, row, parameters));
            return Tuple.Create(sql, (IDictionary<string, object>)parameters);
        }

        private static string Where(DocumentoRecordsetInfo info, DocumentoRow row, IDictionary<string, object> parameters)
        {
            var where = new List<string>();
            foreach (var key in info.Keys)
            {
                var name = "@k" + parameters.Count;
                parameters[name] = row[key];
                where.Add(key + " = " + name);
            }
            return string.Join(" AND ", where);
        }

        /// <summary>Deletes the document: all its records, its header and its registration.</summary>
        public void DeleteDocTestata(string numeroRegistrazione = "", bool segnalazioneMancatoRipristinoNumDoc = false)
        {
            var numReg = string.IsNullOrEmpty(numeroRegistrazione) ? Convert.ToString(Row(RecordsetType.RstDocTestata)["DO11_NUMREG_CO99"]) : numeroRegistrazione;
            using (var wrapped = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                var keys = new Dictionary<string, object> { { "@ditta", Ditta }, { "@numreg", numReg } };
                foreach (var info in DocumentoRecordsetInfo.Each.Reverse())
                {
                    Execute(wrapped.Connection, Tuple.Create(string.Format("DELETE FROM {0} WHERE {1} = @ditta AND {2} = @numreg", info.Table, info.Ditta, info.NumReg), (IDictionary<string, object>)keys));
                }
                Execute(wrapped.Connection, Tuple.Create("DELETE FROM CO99_MASTERDOC WHERE CO99_NUMREG = @numreg", (IDictionary<string, object>)new Dictionary<string, object> { { "@numreg", numReg } }));
            }
            Clear();
        }

        #endregion

        #region Lines

        /// <summary>
        /// A new line at the end of the document (or with the progressives given), of type 0; the
        /// recordsets of the lines then show its children.
        /// </summary>
        public void AddNewDocCorpo(bool alreadyAddNew = false, int progRiga = 0, int progVisuaSta = 0, bool addNewChilds = true)
        {
            if (alreadyAddNew && Corpo.Current != null) return;
            Corpo.ResetFilter();
            var progressivo = progRiga > 0 ? progRiga : Corpo.Next("DO30_PROGRIGA");
            var visualizzazione = progVisuaSta > 0 ? progVisuaSta : Corpo.Next("DO30_PROGVISUASTA");
            var row = AddNew(RecordsetType.RstDocCorpo, false);
            row["DO30_PROGRIGA"] = progressivo;
            row["DO30_PROGVISUASTA"] = visualizzazione;
            row["DO30_INDTIPORIGA"] = (int)TipoRiga.Normale;
            row["DO30_GUID"] = Guid.NewGuid();
            FilterLineChildren(progressivo);
        }

        /// <summary>Makes the line of the progressive the current one (with filterChilds, also for its children).</summary>
        public void ModifyDocCorpo(int progRiga = 0, bool filterChilds = true, bool addNewChildsIfNoRows = true)
        {
            Corpo.ResetFilter();
            var row = Corpo.Visible.FirstOrDefault(r => DocumentoRecordset.Equal(r["DO30_PROGRIGA"], progRiga));
            if (row == null)
            {
                throw new InvalidOperationException(string.Format("Riga {0} non trovata", progRiga));
            }
            Corpo.Current = row;
            if (filterChilds) FilterLineChildren(row["DO30_PROGRIGA"]);
        }

        /// <summary>
        /// Deletes the current line (with its children when asked) and renumbers the display
        /// progressives of the other lines.
        /// </summary>
        public void DeleteDocCorpo(bool alreadyDelete = false, bool deleteChilds = true, bool rinumeraProgVisuaSta = true)
        {
            var row = Row(RecordsetType.RstDocCorpo);
            if (deleteChilds)
            {
                foreach (var rs in _recordsets.Values.Where(r => r.Info.PerLine))
                {
                    foreach (var child in rs.Rows.Where(r => DocumentoRecordset.Equal(r[rs.Info.ProgRiga], row["DO30_PROGRIGA"])).ToList())
                    {
                        rs.Delete(child);
                    }
                }
            }
            Corpo.Delete(row);
            if (rinumeraProgVisuaSta)
            {
                var progressivo = 1;
                foreach (var line in Corpo.Visible.OrderBy(r => Convert.ToDecimal(r["DO30_PROGVISUASTA"] ?? 0m)).ToList())
                {
                    if (!DocumentoRecordset.Equal(line["DO30_PROGVISUASTA"], progressivo)) line["DO30_PROGVISUASTA"] = progressivo;
                    progressivo++;
                }
            }
        }

        /// <summary>
        /// Commits the current line: its amount (quantity by price less the discounts) and then the
        /// totals of the document, as asked.
        /// </summary>
        public void UpdateDocCorpo(bool alreadyUpdate = false, bool updateChilds = true, bool elaboraDistintaBaseCongelata = true, bool ricalcolaTotaliDocumento = true, bool calcolaImportiRiga = true, bool calcolaCostiRiga = true, bool calcolaProvvigioniRiga = true)
        {
            var row = Row(RecordsetType.RstDocCorpo);
            if (calcolaImportiRiga) CalcolaImportoRiga(row);
            if (calcolaProvvigioniRiga) CalcolaProvvigioniRiga(row);
            if (ricalcolaTotaliDocumento && Rs(RecordsetType.RstDocTotali).Current != null) RicalcolaTotaliDaRigheCorpo();
        }

        private static decimal Number(object value)
        {
            return value == null ? 0m : Convert.ToDecimal(value, CultureInfo.InvariantCulture);
        }

        /// <summary>The amount of an item line: quantity by price, less its percentage discounts in cascade.</summary>
        private static void CalcolaImportoRiga(DocumentoRow row)
        {
            var tipo = Number(row["DO30_INDTIPORIGA"]);
            if (tipo != 0 && tipo != 1 && tipo != 4) return;
            var importo = Number(row["DO30_QTA1"]) * Number(row["DO30_PREZZO1"]);
            for (int i = 1; i <= 6; i++)
            {
                importo = importo * (100m - Number(row["DO30_SCPER" + i])) / 100m;
            }
            importo = Math.Round(importo, 2, MidpointRounding.AwayFromZero);
            if (!DocumentoRecordset.Equal(row["DO30_IMPORTO"], importo)) row["DO30_IMPORTO"] = importo;
        }

        /// <summary>The commission of each agent of the line: its percentage of the line amount.</summary>
        private void CalcolaProvvigioniRiga(DocumentoRow line)
        {
            var provvigioni = Rs(RecordsetType.RstDocCorpoProv);
            foreach (var row in provvigioni.Rows.Where(r => r.State != DocumentoRowState.Deleted && DocumentoRecordset.Equal(r["DO32_PROGRIGA"], line["DO30_PROGRIGA"])))
            {
                var imponibile = Number(line["DO30_IMPORTO"]);
                var importo = Math.Round(imponibile * Number(row["DO32_PERCPROV"]) / 100m, 2, MidpointRounding.AwayFromZero);
                if (!DocumentoRecordset.Equal(row["DO32_IMPONPROV"], imponibile)) row["DO32_IMPONPROV"] = imponibile;
                if (!DocumentoRecordset.Equal(row["DO32_IMPORPROV"], importo)) row["DO32_IMPORPROV"] = importo;
            }
        }

        [Obsolete]
        public void RicalcolaImportiProvvigioni()
        {
            foreach (var line in Corpo.Rows.Where(r => r.State != DocumentoRowState.Deleted))
            {
                CalcolaProvvigioniRiga(line);
            }
        }

        /// <summary>
        /// The totals of the document from its lines: the gross goods, the net goods after the
        /// footer discounts, the taxable amount, the document total with its VAT and what is left to
        /// pay after the deposit and the allowance.
        /// </summary>
        public void RicalcolaTotaliDaRigheCorpo(bool importoNettoScontiPiede = true, bool contropartiteCastellettoIva = true, bool totaliDocumento = true, bool scadenze = true, bool ultimoProgressivoRiga = true, bool totaliProvvigioni = true)
        {
            if (!totaliDocumento) return;
            var totali = Rs(RecordsetType.RstDocTotali).Current ?? AddNew(RecordsetType.RstDocTotali, false);
            var righe = Corpo.Rows.Where(r => r.State != DocumentoRowState.Deleted).ToList();
            var lordo = righe.Sum(r => Number(r["DO30_IMPORTO"]));
            var iva = righe.Sum(r => Number(r["DO30_IMPORTOIVA"]));
            var netto = lordo;
            if (importoNettoScontiPiede)
            {
                for (int i = 1; i <= 3; i++) netto = netto * (100m - Number(totali["DO13_SCPERMERCE" + i])) / 100m;
                netto = Math.Round(netto - Number(totali["DO13_SCIMPMERCE"]), 2, MidpointRounding.AwayFromZero);
            }
            var documento = netto + iva;
            SetTotale(totali, "DO13_TOTLORDOMERCE", lordo);
            SetTotale(totali, "DO13_TOTNETTOMERCE", netto);
            SetTotale(totali, "DO13_TOTIMPONIBILE", netto);
            SetTotale(totali, "DO13_TOTIVA", iva);
            SetTotale(totali, "DO13_TOTDOCUMENTO", documento);
            SetTotale(totali, "DO13_TOTAPAGARE", documento - Number(totali["DO13_ACCONTO"]) - Number(totali["DO13_ABBUONO"]));
        }

        private static void SetTotale(DocumentoRow totali, string field, decimal value)
        {
            if (!DocumentoRecordset.Equal(totali[field], value)) totali[field] = value;
        }

        public bool EsplodiProdottoKit(object fvarBookmarkRigaDaEsplodere, long fboolProgrVisualStampa = 0, bool fboolEsplodiDistBa = false)
        {
            // The bill of materials of kit items is not kept here: there is nothing to explode.
            return false;
        }

        #endregion

        #region State

        [Obsolete]
        public long GetStato()
        {
            return _stato;
        }

        public long GetStatoBloccoMerce()
        {
            return 0;
        }

        public string GetStatoDesc()
        {
            return _statoDesc;
        }

        public bool PrezzoDaListiniParametrici()
        {
            return false;
        }

        public bool ElementoListiniPAttivo(string fstrElemento)
        {
            return false;
        }

        public void RegDocIn_RicalcolaPrezziRigheParametrico(bool value)
        {
            _ricalcolaPrezziParametrico = value;
        }

        public void RegDocIn_SetCodiceIvaTestataImpostatoManualmente(bool value)
        {
            _codiceIvaManuale = value;
        }

        public void RegDocIn_DisabilitaLogOpManListiniP(bool value)
        {
            _disabilitaLogListiniP = value;
        }

        public bool ImpostaDatiIntra()
        {
            return RegistraIntra != 0;
        }

        public void ResetDatiIntra()
        {
            RegistraIntra = 0;
        }

        public void CheckDocumentoConRegistrazioneIntra(decimal ditta, decimal codiceClifor, decimal tipocf, DateTime dataDoc, string codDestinatario, out bool isMovIntra, out int registraIntra)
        {
            isMovIntra = false;
            registraIntra = 0;
        }

        public void RideterminaContropartiteCorpo()
        {
        }

        #endregion

        #region Helpers of the changes

        /// <summary>The quantity of the current line from its packages: packages by pieces per package.</summary>
        private void QuantitaDaColli()
        {
            var row = Row(RecordsetType.RstDocCorpo);
            var pezzi = Number(row["DO30_PZCONF"]);
            if (pezzi > 0) row["DO30_QTA1"] = Number(row["DO30_COLLI"]) * pezzi;
        }

        /// <summary>The units of measure and the VAT code of the item, read from its record (MG66_ANAGRART).</summary>
        private void DatiArticolo(object codiceArticolo)
        {
            if (codiceArticolo == null) return;
            var row = Row(RecordsetType.RstDocCorpo);
            using (var wrapped = FrameworkServices.Session.ConnectionProvider.Wrap())
            using (var cmd = wrapped.Connection.CreateCommand())
            {
                cmd.CommandText = "SELECT MG66_UM1, MG66_UM2, MG66_ALIVA_CG28 FROM MG66_ANAGRART WHERE MG66_DITTA_CG18 = @ditta AND MG66_CODART = @codart";
                AddParameter(cmd, "@ditta", Ditta);
                AddParameter(cmd, "@codart", codiceArticolo);
                using (var reader = cmd.ExecuteReader())
                {
                    if (!reader.Read()) return;
                    for (int i = 0; i < reader.FieldCount; i++)
                    {
                        if (reader.IsDBNull(i)) continue;
                        switch (reader.GetName(i).ToUpperInvariant())
                        {
                            case "MG66_UM1": row["DO30_UM1"] = reader.GetValue(i); break;
                            case "MG66_UM2": row["DO30_UM2"] = reader.GetValue(i); break;
                            case "MG66_ALIVA_CG28": row["DO30_ALIVA_CG28"] = reader.GetValue(i); break;
                        }
                    }
                }
            }
        }

        private static object IdAgente(object codiceAgente)
        {
            if (codiceAgente == null) return null;
            using (var agenti = new DocumentoTestataAgentiService())
            {
                return agenti.GetIDAgenteFromCodice(Convert.ToString(codiceAgente, CultureInfo.InvariantCulture));
            }
        }

        private IEnumerable<DocumentoRow> Righe
        {
            get { return Corpo.Rows.Where(r => r.State != DocumentoRowState.Deleted).ToList(); }
        }

        /// <summary>Copies a field of the header to every line.</summary>
        private void SuRighe(string field, object value)
        {
            foreach (var riga in Righe) riga[field] = value;
        }

        private DocumentoRow RigaFiglia(RecordsetType type, DocumentoRow riga, bool add)
        {
            var rs = Rs(type);
            var row = rs.Rows.FirstOrDefault(r => r.State != DocumentoRowState.Deleted && DocumentoRecordset.Equal(r[rs.Info.ProgRiga], riga["DO30_PROGRIGA"]));
            if (row != null || !add) return row;
            row = rs.Add();
            row[rs.Info.Ditta] = Ditta;
            row[rs.Info.NumReg] = riga["DO30_NUMREG_CO99"];
            row[rs.Info.ProgRiga] = riga["DO30_PROGRIGA"];
            return row;
        }

        /// <summary>Copies project fields (column, value pairs) of the header to the project data of every line.</summary>
        private void SuRigheProgetti(params object[] pairs)
        {
            foreach (var riga in Righe)
            {
                var row = RigaFiglia(RecordsetType.RstDocCorpoProge, riga, true);
                for (int i = 0; i + 1 < pairs.Length; i += 2) row["DO41_" + pairs[i]] = pairs[i + 1];
            }
            var current = Corpo.Current;
            FilterLineChildren(current == null ? null : current["DO30_PROGRIGA"]);
        }

        /// <summary>Copies an order date of the header to the order data of the lines that have them.</summary>
        private void SuRigheOrdine(string field, object value)
        {
            foreach (var riga in Righe)
            {
                var row = RigaFiglia(RecordsetType.RstDocCorpoOrd, riga, false);
                if (row != null) row[field] = value;
            }
        }

        /// <summary>Deletes the records a recordset shows.</summary>
        private void Reset(RecordsetType type)
        {
            var rs = Rs(type);
            foreach (var row in rs.Visible.ToList()) rs.Delete(row);
        }

        /// <summary>Reads the records of the current document that the condition selects.</summary>
        private void Open(RecordsetType type, string strAppendToWhere)
        {
            var rs = Rs(type);
            var header = Row(RecordsetType.RstDocTestata);
            rs.Rows.Clear();
            using (var wrapped = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                var sql = string.Format("SELECT * FROM {0} WHERE {1} = @ditta AND {2} = @numreg", rs.Info.Table, rs.Info.Ditta, rs.Info.NumReg);
                if (!string.IsNullOrWhiteSpace(strAppendToWhere)) sql += string.Format(" AND ({0})", strAppendToWhere);
                Load(wrapped.Connection, rs, sql, new Dictionary<string, object> { { "@ditta", Ditta }, { "@numreg", header["DO11_NUMREG_CO99"] } });
            }
        }

        #endregion

        public void Dispose()
        {
            _recordsets.Clear();
            _configs = null;
        }
    }
}
