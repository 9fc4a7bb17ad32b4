/*
 * Shows the extended-attribute values of one entity in a query-driven grid and writes the user's
 * edits back into that entity's extension record. Initialize stores the entity and loads its
 * attribute definitions. It then builds the subtype list and selects the entity's current subtype,
 * which leads to InitializeDatiGrid generating a custom SQL select and wrapping it in a new
 * DataQuery. Cell edits arrive through CellEdited, which converts, stores and validates the value,
 * then decodes its description for coded attributes. Image-cell clicks clear a value or start a
 * lookup through the service. Initialize must run first, since the grid, the edits and the clicks
 * all read the definitions and entity it sets.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;

using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Annotation.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Descriptor;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Contracts.Biz;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.ViewModels;
using SolraDex.AlyCE.UI.Services;
using SolraDex.Common.Eventing;

using Cell = SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Cell;
#endregion

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Holds the state that the extended-attributes grid and subtype combo bind to: the extended
    /// entity, its attribute definitions, the subtype choice and the current query.
    /// </summary>
    internal class TMSAttributiEstesiViewModel : BaseComplexControlViewModel
    {
        #region Costanti
        /// <summary>
        /// Name passed to the business factory in the constructor to create the subtype business
        /// object.
        /// </summary>
        private const string SottotipiBizName = "AttributiEstesiSottotipiCOBiz";
        /// <summary>
        /// Name passed to the business factory to create the object that returns attribute
        /// definitions for a type id.
        /// </summary>
        private const string AnagraficaBizName = "AttributiEstesiAnagCOBiz";
        /// <summary>
        /// Query descriptor used when the current culture is Italian; its SqlSelect is replaced by
        /// the generated SQL.
        /// </summary>
        private const string LinkedEntityNameQueryDescriptorCustom = "AttributoEstesoLinkedCOCustom";
        /// <summary>
        /// Query descriptor used for every non-Italian culture.
        /// </summary>
        private const string LinkedEntityNameQueryDescriptorCustomLang = "AttributoEstesoLinkedCOCustomLang";
        /// <summary>
        /// Property on the extension entity holding the subtype id; CreateSqlString and
        /// BuildSottotipiListReloadGrid read it.
        /// </summary>
        private const string SottotipoPropertyName = "IdstipoCo5h";
        /// <summary>
        /// Property on the extension entity holding the attribute type id used in the WHERE clause.
        /// </summary>
        private const string TipoPropertyName = "IdtipoCo5a";
        #endregion
        #region Private Variables
        private readonly IAttributiEstesiService _service;
        private readonly IAttributiEstesiSottoTipoBizContract _bizSottotipo;
        private readonly IAttributiEstesiAnagBizContract _bizAnagrafica;
        /// <summary>
        /// Evaluated once, when the instance is created, and used throughout to choose between the
        /// Italian columns (CO5B_DESCR, CO5D_DESCR) and the language-table columns (CO5C_DESCR,
        /// CO5E_DESCR).
        /// </summary>
        private readonly bool _isItalianCulture = CultureInfo.CurrentCulture.TwoLetterISOLanguageName.Equals("it");
        #endregion

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="TMSAttributiEstesiViewModel"/> class.
        /// </summary>
        internal TMSAttributiEstesiViewModel(IAttributiEstesiService service)
            : base(service)
        {
            // The base constructor has already received the service before this check runs.
            if (service == null)
            {
                throw new ArgumentNullException("service");
            }

            _service = service;

            // Creo i business
            IBizService bf = new BizService();
            // Both business objects come from the same BizService, created by name through
            // IBizFactory; the explicit casts throw InvalidCastException if the created object
            // does not implement the expected contract.
            _bizAnagrafica = (IAttributiEstesiAnagBizContract)((IBizFactory)bf).CreateBiz(AnagraficaBizName);
            _bizSottotipo = (IAttributiEstesiSottoTipoBizContract)((IBizFactory)bf).CreateBiz(SottotipiBizName);
        }
        #endregion
        #region Intialize
        /// <summary>
        /// Intializes the specified entity with extension
        /// </summary>
        /// <param name="entityWithExtension">The entity with extension.</param>
        internal void Initialize(IWithExtensionRoot entityWithExtension)
        {
            // With a null entity the definitions become empty and the grid is rebuilt with no SQL,
            // so SuspendGetData ends up true.
            EntityWithExtension = entityWithExtension;
            AnagraficaAttributiEstesi = EntityWithExtension != null
                                            ? _bizAnagrafica.GetAnagraficaAttributiEstesi(EntityWithExtension.IdTipoAttributi)
                                            : Enumerable.Empty<IAttributiEstesiAnagContract>();
            // Rebuilds the grid either directly or through the Sottotipo setter, so it runs
            // exactly once per call.
            BuildSottotipiListReloadGrid();
        }
        /// <summary>
        /// Intializes the dati grid.
        /// </summary>
        private void InitializeDatiGrid()
        {
            var linkedEntityName = _isItalianCulture ? LinkedEntityNameQueryDescriptorCustom : LinkedEntityNameQueryDescriptorCustomLang;
            // Resolves the culture-specific descriptor name to a query id and then to the
            // descriptor whose SELECT is overwritten below.
            var qdid = FrameworkServices.DescriptorProvider.GetFirstQuery(linkedEntityName);
            var qd = FrameworkServices.QueryManager.GetQueryDescriptor(qdid);
            // CreateSqlString returns an empty string only when there is no entity. In that case
            // the descriptor keeps its own SqlSelect and data fetching is suspended.
            var sql = CreateSqlString();
            if (!string.IsNullOrEmpty(sql))
            {
                ((IQueryDescriptorCustom)qd).SqlSelect = new StringBuilder(sql);
            }

            QueryDescriptorDati = qd;
            // A new DataQuery is created on every rebuild, so each subtype change replaces Dati
            // and the bound grid re-queries.
            Dati = new DataQuery(QueryDescriptorDati);
            SuspendGetData = string.IsNullOrEmpty(sql);
        }
        #endregion
        #region Sql
        /// <summary>
        /// Creates the SQL string.
        /// </summary>
        /// <returns></returns>
        private string CreateSqlString()
        {

            if (EntityWithExtension == null)
            {
                return string.Empty;
            }

            // The entity must be a BaseEntity for its descriptor to be read; the cast throws
            // otherwise.
            var entityDescriptor = ((BaseEntity)EntityWithExtension).CurrentEntityDescriptor;

            var caseWhenClause = CreateCaseWhenClause();
            var caseWhenClauseIIf = CreateCaseWhenClauseIIf();
            var entityWhereConditions = CreateWhereConditionsOnEntity();

            // These letters fill the CO5{7}_DESCR and CO5{8}_DESCR placeholders. Italian gives
            // CO5B_DESCR and CO5D_DESCR; any other culture gives CO5C_DESCR and CO5E_DESCR, the
            // same columns that RowSelected and DecodeRange read.
            var langeField = _isItalianCulture ? "B" : "C";
            var dscrLanguageField = _isItalianCulture ? "D" : "E";
            // Takes the table of the first DB-mapped property; First throws if the entity has
            // none. Its first four characters become the GUID column prefix, e.g. "CG44_CLIFOR"
            // gives CG44_GUID.
            var linkedTableName = entityDescriptor.Properties.First(p => p.IsDBMapped).PropertyDBMapDescriptor.TableName;

            // The extension entity's stored type wins; the entity's own IdTipoAttributi is used
            // only if the extension getter yields null.
            Object tipoAttributo = AttributiEstesi == null ? EntityWithExtension.IdTipoAttributi : AttributiEstesi.GetPropertyValue(TipoPropertyName);
            Object idSottoTipo;

            // A subtype picked in the combo takes precedence over the one stored on the extension
            // or the entity.
            if (Sottotipo == null)
                idSottoTipo = AttributiEstesi == null ? EntityWithExtension.IdSottoTipoAttributi : AttributiEstesi.GetPropertyValue(SottotipoPropertyName);
            else
                idSottoTipo = Sottotipo.Value;

            string sql;
            // An empty CASE clause means there are no attribute definitions. The fallback query
            // keeps the same eight output columns but ends in WHERE 1 = 0, so the grid gets its
            // layout and no rows.
            if (string.IsNullOrEmpty(caseWhenClause))
            {
                // Caso In cui non ho nessun attributo nella tabella CO5B_ANAGATTRIBUTI
                sql = @"SELECT CO5B_CODICE, CO5G_DESCR,CO5B_DESCR,
 CO5D_DESCR
  AS Value,
   CASE CO5B_INDCODIFICA
WHEN 1 THEN 0
WHEN 0 THEN 1
 END
  AS CanDelete,
  CO5D_DESCR,
CASE CO5B_INDCODIFICA
WHEN 1 THEN 0
WHEN 0 THEN 1
END
AS CanLookup,
CASE CO5B_INDCODIFICA
WHEN 1 THEN 0
WHEN 0 THEN 1
END
AS CanGestioneCollegata
  from CO5B_ANAGATTRIBUTI 
  LEFT JOIN CO5C_ANAGATTRIBUTOLNG ON CO5B_IDATTRIBUTO = CO5C_IDATTRIBUTO_CO5B
  INNER JOIN CO5I_ASSOCIASTIPOATTR ON CO5B_IDATTRIBUTO = CO5I_IDATTRIBUTO_CO5B
  INNER JOIN CO5H_SOTTOTIPIATTRIBUTI ON CO5H_IDSTIPO = CO5I_IDSTIPO_CO5H
  INNER JOIN CO5L_ATTRIBUTIDEN ON CO5B_IDTIPO_CO5A = CO5L_IDTIPO_CO5A
  INNER JOIN CO5G_GRUPPIATTR ON CO5B_IDGRUPPO_CO5G = CO5G_IDGRUPPO
  LEFT JOIN CO5D_VALATTRIBUTI ON CO5B_IDATTRIBUTO = CO5D_IDATTRIBUTO_CO5B AND 
  (CASE SUBSTRING(CO5B_CAMPOTABELLA, 6, 3)
  WHEN 'ALF' THEN CO5D_VALORESTR
  WHEN 'NUM' THEN CONVERT(char, CO5D_VALORENUM)
  WHEN 'NOT' THEN CONVERT(char, CO5D_VALORENOTA)
  WHEN 'DAT' THEN CONVERT(char, CO5D_VALOREDATA)
  END) = ('')
  LEFT JOIN CO5E_VALATTRIBUTILNG ON CO5D_IDVALATTRIBUTO = CO5E_IDVALATTRIBUTO_CO5D
  INNER JOIN CG44_CLIFOR ON CG44_GUID = CO5L_GUID WHERE 1 = 0";
            }
            else
            {
                // Placeholders: {0} holds the per-attribute CASE branches for Value, reused in the
                // CO5D join to match the stored value. {1} sets CanDelete. {2} and {3} are the
                // type and subtype ids inserted as literals. {4} holds the key conditions joining
                // the linked table {5}. {6} is the GUID prefix, and {7}/{8} are the language
                // letters. CanLookup and CanGestioneCollegata invert CO5B_INDCODIFICA: 1 gives 0
                // and 0 gives 1.
                sql = string.Format(
@"
SELECT CO5B_CODICE, CO5G_DESCR,CO5{7}_DESCR,
 CASE CO5B_CAMPOTABELLA
{0}
 END
  AS Value,
   CASE CO5B_CAMPOTABELLA
{1}
 END
  AS CanDelete,
  CO5{8}_DESCR,
CASE CO5B_INDCODIFICA
WHEN 1 THEN 0
WHEN 0 THEN 1
END
AS CanLookup,
CASE CO5B_INDCODIFICA
WHEN 1 THEN 0
WHEN 0 THEN 1
END
AS CanGestioneCollegata
  from CO5B_ANAGATTRIBUTI 
  LEFT JOIN CO5C_ANAGATTRIBUTOLNG ON CO5B_IDATTRIBUTO = CO5C_IDATTRIBUTO_CO5B
  INNER JOIN CO5I_ASSOCIASTIPOATTR ON CO5B_IDATTRIBUTO = CO5I_IDATTRIBUTO_CO5B
  INNER JOIN CO5H_SOTTOTIPIATTRIBUTI ON CO5H_IDSTIPO = CO5I_IDSTIPO_CO5H
  LEFT JOIN {5} ON {4}
  LEFT JOIN CO5L_ATTRIBUTIDEN ON CO5B_IDTIPO_CO5A = CO5L_IDTIPO_CO5A AND {6}_GUID = CO5L_GUID
  INNER JOIN CO5G_GRUPPIATTR ON CO5B_IDGRUPPO_CO5G = CO5G_IDGRUPPO
  LEFT JOIN CO5D_VALATTRIBUTI ON CO5B_IDATTRIBUTO = CO5D_IDATTRIBUTO_CO5B AND 
  (CASE SUBSTRING(CO5B_CAMPOTABELLA, 6, 3)
  WHEN 'ALF' THEN CO5D_VALORESTR
  WHEN 'NUM' THEN CONVERT(char, CO5D_VALORENUM)
  WHEN 'NOT' THEN CONVERT(char, CO5D_VALORENOTA)
  WHEN 'DAT' THEN CONVERT(char, CO5D_VALOREDATA)
  END) = (CASE CO5B_CAMPOTABELLA 
{0}
  END )
  LEFT JOIN CO5E_VALATTRIBUTILNG ON CO5D_IDVALATTRIBUTO = CO5E_IDVALATTRIBUTO_CO5D
  WHERE CO5B_IDTIPO_CO5A = {2} AND CO5H_IDSTIPO = {3}",
caseWhenClause,
  caseWhenClauseIIf,
tipoAttributo,
idSottoTipo,
     entityWhereConditions,
linkedTableName,
linkedTableName.Substring(0, 4),
langeField,
dscrLanguageField);

            }

            return sql;
        }

        /// <summary>
        /// Creates the where conditions on entity.
        /// </summary>
        /// <returns></returns>
        private string CreateWhereConditionsOnEntity()
        {

            if (EntityWithExtension == null)
            {
                return string.Empty;
            }

            var entity = (BaseEntity)EntityWithExtension;
            // Builds one condition per key property and joins them with AND. Keys ID=5 and
            // CODE="A" give "ID = 5 AND CODE = 'A'", and a null key gives "FIELD IS NULL". String
            // values have single quotes doubled, so O'Neil becomes 'O''Neil'.
            var keyProperties = entity.CurrentEntityDescriptor.Properties.Where(p => p.IsKey);
            IList<string> whereConditions = new List<string>();
            foreach (var property in keyProperties)
            {
                var wherePart = new StringBuilder();
                wherePart.Append(property.PropertyDBMapDescriptor.FieldName);
                var keyValue = entity.GetPropertyValue(property.PropertyName);
                if (keyValue != null)
                {
                    wherePart.Append(" = ");
                    // Whether a key is a string is decided by its SystemTypeName containing
                    // "String"; every other value is appended unquoted through its ToString.
                    if (property.PropertyDomainInfo.SystemTypeName.Contains(typeof(string).Name))
                    {
                        wherePart.AppendFormat("'{0}'", keyValue.ToString().Replace("'", "''"));
                    }
                    else
                    {
                        wherePart.Append(keyValue);
                    }
                }
                else
                {
                    wherePart.Append(" IS NULL");
                }
                whereConditions.Add(wherePart.ToString());
            }
            return string.Join(" AND ", whereConditions);
        }

        /// <summary>
        /// Produces one CanDelete branch per attribute. For column X it emits WHEN 'X' THEN IIF(X
        /// IS NULL, 0,1), so the delete image is active only when the linked column already holds a
        /// value.
        /// </summary>
        private string CreateCaseWhenClauseIIf()
        {

            var caseWhenClauseIIf = new StringBuilder();
            foreach (var anag in AnagraficaAttributiEstesi)
            {
                // Each branch starts on its own line so the generated CASE stays readable when the
                // SQL is inspected.
                caseWhenClauseIIf.AppendLine();
                caseWhenClauseIIf.AppendFormat(" WHEN '{0}' THEN IIF({0} IS NULL, 0,1) ", anag.CampoTabella);
            }
            return caseWhenClauseIIf.ToString();
        }
        /// <summary>
        /// Creates the CASE WHEN clause.
        /// </summary>
        /// <returns></returns>
        private string CreateCaseWhenClause()
        {
            var caseWhenClause = new StringBuilder();
            var cultureName = CultureInfo.CurrentCulture.TwoLetterISOLanguageName;
            foreach (var anag in AnagraficaAttributiEstesi)
            {
                caseWhenClause.AppendLine();
                if (anag.TipoDato == 0 || anag.TipoDato == 2)
                {
                    caseWhenClause.AppendFormat(" WHEN '{0}' THEN {0} ", anag.CampoTabella);
                }
                else if (anag.TipoDato == 1)
                {
                    if (anag.Lunghezza == 0)
                    {
                        caseWhenClause.AppendFormat(" WHEN '{0}' THEN CONVERT(char, CONVERT(int, {0})) ", anag.CampoTabella);
                    }
                    else
                    {
                        // For column X under culture "it" this emits WHEN 'X' THEN CONVERT(char,
                        // FORMAT(X, 'N', 'it')), formatting the number in SQL with the UI's
                        // two-letter language name.
                        caseWhenClause.AppendFormat(" WHEN '{0}' THEN CONVERT(char, FORMAT({0}, 'N', '{1}')) ", anag.CampoTabella, cultureName);
                    }
                }
                else if (anag.TipoDato == 3)
                {
                    caseWhenClause.AppendFormat(" WHEN '{0}' THEN CONVERT(char, FORMAT({0}, 'F', '{1}')) ", anag.CampoTabella, cultureName);
                }
            }
            return caseWhenClause.ToString();
        }
        #endregion

        #region INotifyPropertyChanged Members
        /// <summary>
        /// Gets or sets the anagrafica attributi estesi.
        /// </summary>
        /// <value>The anagrafica attributi estesi.</value>
        public IEnumerable<IAttributiEstesiAnagContract> AnagraficaAttributiEstesi
        {
            get { return _anagraficaAttributiEstesi; }
            set
            {
                // Equals on two sequences compares references, so only assigning a different
                // instance raises the notification.
                if (Equals(_anagraficaAttributiEstesi, value))
                {
                    return;
                }
                _anagraficaAttributiEstesi = value;
                NotifyPropertyChanged("AnagraficaAttributiEstesi");
            }
        }
        /// <summary>
        /// Gets or sets the entity with extension.
        /// </summary>
        /// <value>The entity with extension.</value>
        internal IWithExtensionRoot EntityWithExtension
        {
            get { return _entityWithExtension; }
            private set
            {
                if (_entityWithExtension == value)
                {
                    return;
                }
                _entityWithExtension = value;
                NotifyPropertyChanged("EntityWithExtension");
            }
        }
        /// <summary>
        /// Gets the attributi estesi.
        /// </summary>
        /// <value>The attributi estesi.</value>
        private BaseEntity AttributiEstesi
        {
            // Finds the relation whose dependent entity is AttributiEstesiValoriCO and reads its
            // navigation property; First throws if no such relation exists. Reading this property
            // can mutate the entity, because a missing extension is created on the spot. Each
            // access repeats this lookup.
            get
            {
                if (EntityWithExtension == null)
                {
                    return null;
                }

                var entity = (BaseEntity)EntityWithExtension;
                var extensionPropName = entity.CurrentEntityDescriptor.InternalRelations.First(r => string.Equals("AttributiEstesiValoriCO", r.DependentEntityDescriptor.EntityName)).PrincipalNavigationPropertyName;
                var valoreAttributoEsteso = (BaseEntity)entity.GetPropertyValue(extensionPropName);
                if (valoreAttributoEsteso != null)
                {
                    return valoreAttributoEsteso;
                }
                // Se non esiste lo creo
                EntityWithExtension.CreateExtensionInfo();
                // Re-reads the navigation property after CreateExtensionInfo so the newly created
                // extension is returned.
                return (BaseEntity)entity.GetPropertyValue(extensionPropName);
            }
        }
        /// <summary>
        /// Gets or sets the sottotipi.
        /// </summary>
        /// <value>The sottotipi.</value>
        public RangeValuesList Sottotipi
        {
            get { return _sottotipi; }
            set
            {
                if (Equals(_sottotipi, value))
                {
                    return;
                }
                _sottotipi = value;
                // Both notifications go out inside one message context because IsComboEnabled is
                // derived from Sottotipi.
                using (MessageContext())
                {
                    NotifyPropertyChanged("Sottotipi");
                    NotifyPropertyChanged("IsComboEnabled");
                }
            }
        }

        /// <summary>
        /// Fills the combo with the subtypes of the entity's attribute type and selects the stored
        /// subtype, rebuilding the grid once.
        /// </summary>
        private void BuildSottotipiListReloadGrid()
        {
            if (EntityWithExtension == null)
            {
                InitializeDatiGrid();
                return;
            }

            var attributeTypeId = EntityWithExtension.IdTipoAttributi;
            var sottotipi = _bizSottotipo.GetSottoTipiByTipo(attributeTypeId);
            var sottotipiList = new RangeValuesList();
            foreach (var sottotipo in sottotipi)
            {
                // Ids are stored as text, so matching the stored subtype below is a string
                // comparison.
                var item = new RangeValueItem
                           {
                               Value = Convert.ToString(sottotipo.Id),
                               Description = sottotipo.Descrizione
                           };
                sottotipiList.Add(item);
            }
            Sottotipi = sottotipiList;

            string subtypeId;
            if (AttributiEstesi != null)
            {
                subtypeId = AttributiEstesi.GetPropertyValue(SottotipoPropertyName).ToString();
            }
            else
            {
                subtypeId = EntityWithExtension.IdSottoTipoAttributi.ToString();
            }

            // If no subtype matches the stored id, the selection becomes null and the SQL falls
            // back to the stored id.
            var selectedSottotipo = Sottotipi.FirstOrDefault(i => i.Value.Equals(subtypeId));
            // When the selection does not change (for example null to null, or the same item), the
            // Sottotipo setter returns early without rebuilding, so the grid is rebuilt here
            // instead. When it changes, the setter's own InitializeDatiGrid handles it.
            var reloadGrid = Equals(selectedSottotipo, Sottotipo);

            Sottotipo = selectedSottotipo;

            if (reloadGrid)
            {
                InitializeDatiGrid();
            }
        }
        /// <summary>
        /// Gets or sets the sottotipo.
        /// </summary>
        /// <value>The sottotipo.</value>
        public RangeValueItem Sottotipo
        {
            get { return _sottotipo; }
            set
            {
                if (Equals(_sottotipo, value))
                {
                    return;
                }
                _sottotipo = value;
                NotifyPropertyChanged("Sottotipo");
                // Every new selection regenerates the SQL, because CreateSqlString reads
                // Sottotipo.Value for the subtype filter.
                InitializeDatiGrid();
            }
        }
        /// <summary>
        /// Gets a value indicating whether this instance is combo enabled.
        /// </summary>
        /// <value><c>true</c> if this instance is combo enabled; otherwise, <c>false</c>.</value>
        public bool IsComboEnabled
        {
            // With zero or one subtype there is nothing to choose, so the combo is disabled until
            // at least two exist.
            get { return Sottotipi != null && Sottotipi.Count > 1; }
        }

              /// <summary>
        /// Gets or sets the descrizione attributo selezionato.
        /// </summary>
        /// <value>The descrizione attributo selezionato.</value>
        public string DescrizioneAttributoSelezionato
        {
            get { return _descrizioneAttributoSelezionato; }
            set
            {
                if (Equals(_descrizioneAttributoSelezionato, value))
                {
                    return;
                }
                _descrizioneAttributoSelezionato = value;
                NotifyPropertyChanged("DescrizioneAttributoSelezionato");
            }
        }
        /// <summary>
        /// Gets or sets a value indicating whether [suspend get data].
        /// </summary>
        /// <value><c>true</c> if [suspend get data]; otherwise, <c>false</c>.</value>
        public bool SuspendGetData
        {
            get { return _suspendGetData; }
            set
            {
                if (Equals(_suspendGetData, value))
                {
                    return;
                }
                _suspendGetData = value;
                NotifyPropertyChanged("SuspendGetData");
            }
        }
        /// <summary>
        /// Gets or sets the dati.
        /// </summary>
        /// <value>The dati.</value>
        public IData Dati
        {
            get { return _dati; }
            set
            {
                if (Equals(_dati, value))
                {
                    return;
                }
                _dati = value;
                NotifyPropertyChanged("Dati");
            }
        }
        /// <summary>
        /// Gets or sets the query descriptor dati.
        /// </summary>
        /// <value>The query descriptor dati.</value>
        public QueryDescriptor QueryDescriptorDati
        {
            get { return _queryDescriptorDati; }
            set
            {
                if (Equals(_queryDescriptorDati, value))
                {
                    return;
                }
                _queryDescriptorDati = value;
                NotifyPropertyChanged("QueryDescriptorDati");
            }
        }
        /// <summary>
        /// Gets or sets the row selected.
        /// </summary>
        /// <value>The row selected.</value>
        public IRow RowSelected
        {
            get { return _rowSelected; }
            set
            {
                if (Equals(_rowSelected, value))
                {
                    return;
                }
                _rowSelected = value;
                // Notifications run inside the service's message context. A null row clears the
                // description; otherwise the row must be a RowQuery, and the cast throws
                // otherwise.
                using (_service.GetMessageContextService().MessageContext())
                {
                    NotifyPropertyChanged("RowSelected");
                    if (value == null)
                    {
                        DescrizioneAttributoSelezionato = string.Empty;
                        return;
                    }
                    var rowSelect = (RowQuery)value;
                    // Reads the attribute description column matching the culture, the same one
                    // the SQL selects as CO5{7}_DESCR.
                    DescrizioneAttributoSelezionato = rowSelect.GetValueByField(_isItalianCulture ? "CO5B_DESCR" : "CO5C_DESCR").ToString();
                }
            }
        }
        /// <summary>
        /// Gets or sets the cell edited.
        /// </summary>
        /// <value>The cell edited.</value>
        /// <remarks>può aggiungere messaggi di errore</remarks>
        public ICellEdit CellEdited
        {
            get { return _cellEdited; }
            set
            {
                // The new cell is stored before any check, so the early returns below still leave
                // it as the current value.
                _cellEdited = value;
                if (_cellEdited == null)
                {
                    NotifyPropertyChanged("CellEdited");
                    return;
                }
                if (AttributiEstesi == null)
                {
                    return;
                }
                // Edits to the description column are not copied to the entity and raise no
                // notification.
                if (_cellEdited.Column.FieldName == "CO5D_DESCR")
                {
                    return;
                }
                // The edited row is mapped back to its attribute definition by code, then to the
                // entity property whose DB field equals the definition's CampoTabella; both First
                // calls throw if nothing matches.
                var codiceAnagAttributo = _cellEdited.Row.GetValueByField("CO5B_CODICE").ToString();
                var anagAttributo = AnagraficaAttributiEstesi.First(a => a.Codice.Equals(codiceAnagAttributo));
                var proprietyDescriptor = AttributiEstesi.CurrentEntityDescriptor.Properties.First(p => p.PropertyDBMapDescriptor.FieldName.Equals(anagAttributo.CampoTabella));
                var entityPropertyName = proprietyDescriptor.PropertyName;
                // An unchanged value is only logged; processing continues.
                if (Equals(AttributiEstesi.GetPropertyValue(entityPropertyName), _cellEdited.Value) && Logger.IsDebugEnabled())
                {
                    Logger.Debug("Il campo '{0}' contiene già il valore specficato", anagAttributo.Codice);
                }

                try
                {
                    // Converts the text to the property's declared type with the current culture;
                    // for a Double, "3,5" under Italian gives 3.5. Empty text for a non-string
                    // type becomes null. Any failure marks the cell invalid with a message naming
                    // the expected type, and the entity is left untouched.
                    var type = Type.GetType(proprietyDescriptor.PropertyDomainInfo.SystemTypeName);
                    object valueToBeSet = _cellEdited.Value;

                    if (type != typeof(string)
                        && string.IsNullOrEmpty(valueToBeSet.ToString()))
                    {
                        _cellEdited.Value = null;
                    }
                    else
                    {
                        _cellEdited.Value = Convert.ChangeType(valueToBeSet, type, CultureInfo.CurrentCulture);
                    }
                }
                catch (Exception)
                {
                    // La cella non è valida
                    var warnMessage = string.Format("Il campo '{0}' deve essere di tipo '{1}'", anagAttributo.Codice, GetTipoDato(anagAttributo.TipoDato));
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn(warnMessage);
                    }
                    _cellEdited.Valid = false;
                    _cellEdited.ErrorMessage = warnMessage;
                    return;
                }
                // The value is written before validation, so an invalid value stays on the entity.
                // Messages are concatenated, e.g. two errors give " - a - b". If validation fails
                // with no messages, the existing ErrorMessage is kept.
                AttributiEstesi.SetPropertyValue(entityPropertyName, _cellEdited.Value);
                var errors = new List<System.ComponentModel.DataAnnotations.ValidationResult>();
                if (!AttributiEstesi.ValidateProperty(entityPropertyName, errors))
                {
                    // La cella non è valida
                    _cellEdited.Valid = false;
                    if (errors.Any())
                    {
                        var msg = string.Empty;
                        foreach (var e in errors)
                        {
                            msg += " - " + e.ErrorMessage;
                        }
                        _cellEdited.ErrorMessage = msg;
                    }
                }
                /*
                 * Campo codificato esterna decodifico id range corretto
                 * 0-Anagrafica fissa
                 * 1-Anagrafica Dinamica
                 */
                if (anagAttributo.IndicatoreCodifica == 0)
                {
                    // Only attributes with IndicatoreCodifica 0 are decoded; a null value is
                    // decoded as an empty string.
                    DecodeRange(anagAttributo, _cellEdited.Value == null ? string.Empty : _cellEdited.Value.ToString());
                }

                // Raised after validation failures too, but not after a conversion failure, which
                // returns earlier.
                NotifyPropertyChanged("CellEdited");
            }
        }
        
        /// <summary>
        /// Compares the text with each range value according to TipoDato, using the ToString form
        /// for numbers and dates, so the texts must match exactly. The first match writes its
        /// description into the selected row's description column, only when it differs, and
        /// returns true. No match clears that column and returns false. It writes to RowSelected,
        /// not the edited cell's row.
        /// </summary>
        internal bool DecodeRange(IAttributiEstesiAnagContract anagAttributo, string value)
        {
            var descrField = _isItalianCulture ? "CO5D_DESCR" : "CO5E_DESCR";
            foreach (var descrAnag in anagAttributo.RangeValori)
            {
                var valueEquals = false;
                switch (anagAttributo.TipoDato)
                {
                    case 0:
                        if (string.Equals(value, descrAnag.ValoreString))
                        {
                            valueEquals = true;
                        }
                        break;
                    case 1:
                        if (string.Equals(value, descrAnag.ValoreNum.ToString()))
                        {
                            valueEquals = true;
                        }
                        break;
                    case 2:
                        if (string.Equals(value, descrAnag.ValoreNota))
                        {
                            valueEquals = true;
                        }
                        break;
                    case 3:
                        if (string.Equals(value, descrAnag.ValoreData.ToString()))
                        {
                            valueEquals = true;
                        }
                        break;
                }
                if (valueEquals)
                {
                    var descr = descrAnag.Descrizione;                    
                    if(!Equals(RowSelected.GetValueByField(descrField), descr))
                    _service.SetEditedValue(RowSelected, descrField, descr);
                    return true;
                }
            }
            _service.SetEditedValue(RowSelected, descrField, string.Empty);
            return false;
        }
        /// <summary>
        /// Gives the type label for the conversion error message; codes other than 0 to 3 throw
        /// ArgumentOutOfRangeException.
        /// </summary>
        private string GetTipoDato(short tipo)
        {
            // 01 alfanumerico   => stesso valore per stringa
            // 02 numerico       => convertibile per(int e string)
            // 03 nota           => stesso valore per stringa
            // 04 data           => convertibile per(date e string)
            switch (tipo)
            {
                case 0: return "alfanumerico";
                case 1: return "numerico";
                case 2: return "nota";
                case 3: return "data";
                default: throw new ArgumentOutOfRangeException("TipoDato");
            }
        }

        /// <summary>
        /// Grids the image clik.
        /// </summary>
        /// <param name="props">The props.</param>
        public void GridImageClik(object props)
        {
            var cell = (ICell)props;
            var value = cell.Row.GetValueByColumn(cell.Column);//è il valore defalut.
            // The string "0" means the action is unavailable for that row, as produced by the SQL
            // CASE columns.
            if ("0".Equals(value))
            {
                return;
            }
            var columnName = cell.Column.FieldName;
            if ("CanDelete".Equals(columnName))
            {
                // Delete clears only the grid's Value and description columns through the service.
                _service.SetEditedValue(cell.Row, "Value", string.Empty);
                var descrField = _isItalianCulture ? "CO5D_DESCR" : "CO5E_DESCR";
                _service.SetEditedValue(cell.Row, descrField, string.Empty);
                return;

            }
            if ("CanLookup".Equals(columnName))
            {
                var codice = cell.Row.GetValueByField("CO5B_CODICE").ToString();
                // Finds the clicked row's attribute definition by code and hands it to the service
                // to open a range lookup.
                var anag = AnagraficaAttributiEstesi.First(a => a.Codice.Equals(codice));
                _service.StartLookupRange(anag);
                return;
            }
            if ("CanGestioneCollegata".Equals(columnName))
            {
                // The linked-management lookup is started without reference to the clicked row.
                _service.StartLookupGestioneCollegataRange();
            }
        }

        #endregion

        #region Private Variables
        private IEnumerable<IAttributiEstesiAnagContract> _anagraficaAttributiEstesi;
        private IWithExtensionRoot _entityWithExtension;
        /// <summary>
        /// Starts as an empty list, so Sottotipi is never null before Initialize and the combo
        /// starts disabled.
        /// </summary>
        private RangeValuesList _sottotipi = new RangeValuesList();
        private RangeValueItem _sottotipo;
        private string _descrizioneAttributoSelezionato;
        private bool _suspendGetData;
        private IData _dati;
        private QueryDescriptor _queryDescriptorDati;
        private IRow _rowSelected;
        private ICellEdit _cellEdited;

        #endregion
    }
}
