/*
 * Backs a lookup form for filtering articles. A four-row grid lets the user pick one filter mode,
 * and each mode owns a SearchGroup of SearchElement conditions in Filters, keyed by the same
 * TagFilters label that the row carries. Setting any input field or comparer property calls
 * UpdateFilter, which rebuilds only the selected mode's group from the current values. The
 * IsVisible getters derive panel visibility from the selected row. TakeDataForCallerProgram
 * serializes either a cancel marker or the selected group's non-empty conditions to XML. Comparers
 * are held as integer text and parsed back into SearchComparer whenever a condition is built.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics.CodeAnalysis;
using System.Globalization;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.ViewModels;

namespace SolraDex.AlyCE.UI.Components {
    [Obsolete("Le logiche sono ben più complesse. PBI #63934: Chiamata in Interop Lookup Estesa Articolo")]
    internal class LookupArtFilterFormViewModel : BaseViewModel {
         #region Members
        /// <summary>
        /// Key of the row dictionary holding the filter mode's 1-based position.
        /// </summary>
        private const string IndexColName = "index";
        /// <summary>
        /// Key of the row dictionary holding the TagFilters label; UpdateFilter, the IsVisible
        /// getters and TakeDataForCallerProgram all identify the selected mode by reading this key.
        /// </summary>
        private const string OrderColName = "ordinamento";
        /// <summary>
        /// One SearchGroup per filter mode, keyed by TagFilters label; a builder adds an element
        /// only when none with that property name is found, so each group holds at most one element
        /// per property.
        /// </summary>
        private IDictionary<string, SearchGroup> Filters;
        /// <summary>
        /// Set by Annulla and never reset in this class; it makes TakeDataForCallerProgram return a
        /// cancel marker instead of filters.
        /// </summary>
        private bool _cancelAction;
        private IData _gridData;
        private IRow _rowSelezionata;
        private string _articolo;
        private string _descrizioneArticolo;
        private string _codFamiglia;
        private string _codSottoFamiglia;
        private bool _famigliaIsSelected;
        private string _codGruppoArticoli;
        private bool _sottoFamigliaIsSelected;
        private string _codSottoGruppoArticoli;
        private bool _gruppoIsSelected;
        private string _alias;
        private bool _isVisible1;
        private bool _isVisible2;
        private bool _isVisible3;
        private bool _isVisible4;
        /// <summary>
        /// In each _selectedComparerXY, X is the mode (0 code, 1 description, 2 codice parlante, 3
        /// alias) and Y is the field's position in that mode's builder; the values are
        /// SearchComparer integers as text.
        /// </summary>
        private string _selectedComparer01;
        private string _selectedComparer10;
        private string _selectedComparer11;
        private string _selectedComparer20;
        private string _selectedComparer21;
        private string _selectedComparer22;
        private string _selectedComparer23;
        private string _selectedComparer24;
        private string _selectedComparer30;
        #endregion

        internal LookupArtFilterFormViewModel(IUIService service)
            : base(service) {

            if (service == null) {
                throw new ArgumentNullException("service");
            }

            // Order matters: InitComparers sets every SelectedComparer property, and those setters
            // call UpdateFilter before Filters exists; this is harmless only because no row is
            // selected yet, so UpdateFilter returns at once.
            InitComparers();
            InitGridList();
            InitFilters();
        }

        /// <summary>
        /// Creates an empty group for each of the four modes; the keys must equal the labels stored
        /// in the InitGridList rows, because the selected row's label indexes this dictionary.
        /// </summary>
        private void InitFilters() {
            Filters = new Dictionary<string, SearchGroup>();
            Filters.Add(TagFilters.CodiceArticolo, new SearchGroup());
            Filters.Add(TagFilters.DescrizioneArticolo, new SearchGroup());
            Filters.Add(TagFilters.CodiceParlante, new SearchGroup());
            Filters.Add(TagFilters.Alias, new SearchGroup());
        }

        /// <summary>
        /// Builds one row per mode, pairing index 1 to 4 with the matching TagFilters label; e.g.
        /// the second row is {index: 2, ordinamento: "2. " followed by the localized text}.
        /// </summary>
        private void InitGridList() {
            IEnumerable<IDictionary> values = new List<Dictionary<string, object>> {
                new Dictionary<string, object> {
                    {IndexColName, 1},
                    {OrderColName, TagFilters.CodiceArticolo}
                },
                new Dictionary<string, object> {
                    {IndexColName, 2},
                    {OrderColName, TagFilters.DescrizioneArticolo}
                },
                new Dictionary<string, object> {
                    {IndexColName, 3},
                    {OrderColName, TagFilters.CodiceParlante}
                },
                new Dictionary<string, object> {
                    {IndexColName, 4},
                    {OrderColName, TagFilters.Alias}
                }
            };

            // DataGeneric wraps these dictionaries as grid rows; the selection code later casts a
            // row's GetContent back to Dictionary<string, object>.
            _gridData = new DataGeneric(values);
        }

        public IData GridData {
            get { return _gridData; }
            private set { _gridData = value; }
        }

        /// <summary>
        /// Changing the row only re-announces the four IsVisible properties, whose getters
        /// recompute from the new row; it doesn't call UpdateFilter, so the new mode's group keeps
        /// whatever it held until a field or comparer changes.
        /// </summary>
        public IRow RowSelezionata {
            get { return _rowSelezionata; }
            set {
                if (Equals(_rowSelezionata, value)) {
                    return;
                }

                _rowSelezionata = value;
                NotifyPropertyChanged(ToProperty(o => o.IsVisible1), false);
                NotifyPropertyChanged(ToProperty(o => o.IsVisible2), false);
                NotifyPropertyChanged(ToProperty(o => o.IsVisible3), false);
                NotifyPropertyChanged(ToProperty(o => o.IsVisible4), false);
            }
        }

        /// <summary>
        /// Returns null when no row is selected, even after Annulla. If cancelled, only Cancel is
        /// set on the DTO. Otherwise the selected mode's group is filtered to elements with a
        /// non-empty string Value, copied into a new SearchGroup, passed to OverrideFiltersStatus
        /// and serialized with Utils.ToXML. Example: mode 2 with DescrizioneArticolo "vite" and an
        /// empty Articolo yields one condition, on the description property.
        /// </summary>
        protected internal override string TakeDataForCallerProgram() {
            if (_rowSelezionata == null) {
                return null;
            }

            var data = new LookupArtFilterInfoDTO();

            if (_cancelAction) {
                data.Cancel = _cancelAction;
            }
            else {
                // The row content is cast to a dictionary and read under OrderColName to get the
                // mode label; UpdateFilter and each IsVisible getter use the same cast.
                var selectedFilter = (string)((IDictionary<string, object>)
                        (Dictionary<string, object>)
                        _rowSelezionata.GetContent())[OrderColName];
                // Null or empty values drop out here, so an untouched field adds no condition; if
                // nothing changed since this mode was selected, its group may be empty and the DTO
                // carries no conditions.
                var selectedFilterList = ((IEnumerable)Filters[selectedFilter])
                                                    .Cast<SearchElement>()
                                                    .Where(x => !string.IsNullOrEmpty((string) x.Value))
                                                    .ToList();
                // A fresh group is filled, so the stored group stays as it was and can keep being
                // edited.
                var sg = new SearchGroup();
                foreach (SearchElement item in selectedFilterList) {
                    sg.Add(item);
                }

                data.OverrideFiltersStatus(sg);
            }

            return Utils.ToXML(data);
        }

        /// <summary>
        /// Cancel is always available.
        /// </summary>
        public bool CanAnnulla() {
            return true;
        }

        /// <summary>
        /// The flag is set before Export, so it is already true for any data taken from then on.
        /// </summary>
        public void Annulla() {
            _cancelAction = true;
            Export();
        }

        [SuppressMessage("StyleCop.CSharp.DocumentationRules", "SA1601:PartialElementsMustBeDocumented", Justification = "short context")]
        private static class ArticoloProperties {
            public const string Codice = "ArticoloMG_CodiceArticoloMG";
            public const string Descrizione = "ArticoloMG_DatoDescrizioneMG_Descart";
            public const string CodiceFamiglia = "ArticoloMG_FamMg53";
            public const string CodiceSottoFamiglia = "ArticoloMG_SfamMg54";
            public const string CodiceGruppo = "ArticoloMG_GruppoMg55";
            public const string CodiceSottoGruppo = "ArticoloMG_SgruppoMg56";
            public const string Alias = "ArticoloMG_Codinterno";
        }

        [SuppressMessage("StyleCop.CSharp.DocumentationRules", "SA1600:ElementsMustBeDocumented", Justification = "Reviewed. Suppression is OK here.")]
        [SuppressMessage("StyleCop.CSharp.DocumentationRules", "SA1649:FileHeaderFileNameDocumentationMustMatchTypeName", Justification = "Reviewed. Suppression is OK here.")]
        internal static class TagFilters {
            internal static readonly string CodiceArticolo = string.Format("{0}. {1}", 1, FrameworkServices.MessageComposer.GetDescriptionFromCode(12021));
            internal static readonly string DescrizioneArticolo = string.Format("{0}. {1}", 2, FrameworkServices.MessageComposer.GetDescriptionFromCode(21175));
            internal static readonly string CodiceParlante = string.Format("{0}. {1}", 3, FrameworkServices.MessageComposer.GetDescriptionFromCode(13219));
            internal static readonly string Alias = string.Format("{0}. {1}", 4, FrameworkServices.MessageComposer.GetDescriptionFromCode(5899));
        }

        /// <summary>
        /// Dispatches on the selected row's label to that mode's builder, so only one group is
        /// touched per change; with no row selected it does nothing.
        /// </summary>
        private void UpdateFilter() {
            if (_rowSelezionata == null) {
                return;
            }

            var selectedFilter = (string)((IDictionary<string, object>)
                                              (Dictionary<string, object>)
                                              _rowSelezionata.GetContent())[OrderColName];
            if (selectedFilter.Equals(TagFilters.CodiceArticolo)) {
                BuildCodArtFilter();
            }
            else if (selectedFilter.Equals(TagFilters.DescrizioneArticolo)) {
                BuildDesArtFilter();
            }
            else if (selectedFilter.Equals(TagFilters.CodiceParlante)) {
                BuildCodParlFilter();
            }
            else if (selectedFilter.Equals(TagFilters.Alias)) {
                BuildAliasFilter();
            }
            else {
                // Reached only if a row label matches none of the four tags; this is logged as a
                // warning rather than thrown.
                string message = string.Format("TagFilter {0} out of range during updating filter. Should never happen!", selectedFilter);
                if (Logger.IsWarnEnabled()) Logger.Warn(message);
            }
        }

        /// <summary>
        /// Ensures the code mode's group holds one condition on the article code, with the comparer
        /// from SelectedComparer01 and the value Articolo; an existing element is updated in place
        /// rather than replaced.
        /// </summary>
        private void BuildCodArtFilter() {
            SearchGroup search = Filters[TagFilters.CodiceArticolo];
            // SingleOrDefault throws on more than one match; the add-only-when-missing rule keeps
            // matches to zero or one.
            var s1 = ((IEnumerable)search).Cast<SearchElement>()
                                            .Where(x => x.PropertyName.Equals(ArticoloProperties.Codice))
                                            .SingleOrDefault();
            if (s1 == null) {
                s1 = new SearchElement {
                    PropertyName = ArticoloProperties.Codice,
                    Comparer = GetComparerFromString(SelectedComparer01),
                    Value = Articolo
                };
                search.Add(s1);  
            } else {
                s1.Comparer = GetComparerFromString(SelectedComparer01);
                s1.Value = Articolo;
            }
        }

        /// <summary>
        /// Description mode keeps two conditions: the description with SelectedComparer10 and the
        /// article code with SelectedComparer11.
        /// </summary>
        private void BuildDesArtFilter() {
            SearchGroup search = Filters[TagFilters.DescrizioneArticolo];
            // Cast is deferred, so elements is a live view of search, and the later lookup for s2
            // also sees any element just added as s1.
            IEnumerable<SearchElement> elements = ((IEnumerable)search).Cast<SearchElement>();
            var s1 = elements.Where(x => x.PropertyName.Equals(ArticoloProperties.Descrizione))
                                            .SingleOrDefault();
            if (s1 == null) {
                s1 = new SearchElement {
                    PropertyName = ArticoloProperties.Descrizione,
                    Comparer = GetComparerFromString(SelectedComparer10),
                    Value = DescrizioneArticolo
                };
                search.AddSearch(s1);
            } else {
                s1.Comparer = GetComparerFromString(SelectedComparer10);
                s1.Value = DescrizioneArticolo;
            }

            var s2 = elements.Where(x => x.PropertyName.Equals(ArticoloProperties.Codice))
                                            .SingleOrDefault();
            if (s2 == null) {
                s2 = new SearchElement {
                    PropertyName = ArticoloProperties.Codice,
                    Comparer = GetComparerFromString(SelectedComparer11),
                    Value = Articolo
                };
                search.Add(s2);
            } else {
                s2.Comparer = GetComparerFromString(SelectedComparer11);
                s2.Value = Articolo;
            }
        }

        /// <summary>
        /// Codice parlante mode keeps five conditions: family (20), subfamily (21), group (22),
        /// subgroup (23) and article code (24). Each is created on the first build and updated in
        /// place afterwards.
        /// </summary>
        private void BuildCodParlFilter() {
            SearchGroup search = Filters[TagFilters.CodiceParlante];
            IEnumerable<SearchElement> elements = ((IEnumerable)search).Cast<SearchElement>();
            var s1 = elements.Where(x => x.PropertyName.Equals(ArticoloProperties.CodiceFamiglia))
                                        .SingleOrDefault();
            if (s1 == null) {
                s1 = new SearchElement {
                    PropertyName = ArticoloProperties.CodiceFamiglia,
                    Comparer = GetComparerFromString(SelectedComparer20),
                    Value = CodFamiglia
                };
                search.AddSearch(s1);
            } else {
                s1.Comparer = GetComparerFromString(SelectedComparer20);
                s1.Value = CodFamiglia;
            }

            var s2 = elements.Where(x => x.PropertyName.Equals(ArticoloProperties.CodiceSottoFamiglia))
                                        .SingleOrDefault();
            if (s2 == null) {
                s2 = new SearchElement {
                    PropertyName = ArticoloProperties.CodiceSottoFamiglia,
                    Comparer = GetComparerFromString(SelectedComparer21),
                    Value = CodSottoFamiglia
                };
                search.AddSearch(s2);
            } else {
                s2.Comparer = GetComparerFromString(SelectedComparer21);
                s2.Value = CodSottoFamiglia;
            }

            var s3 = elements.Where(x => x.PropertyName.Equals(ArticoloProperties.CodiceGruppo))
                                        .SingleOrDefault();
            if (s3 == null) {
                s3 = new SearchElement {
                    PropertyName = ArticoloProperties.CodiceGruppo,
                    Comparer = GetComparerFromString(SelectedComparer22),
                    Value = CodGruppoArticoli
                };
                search.AddSearch(s3);
            } else {
                s3.Comparer = GetComparerFromString(SelectedComparer22);
                s3.Value = CodGruppoArticoli;
            }

            var s4 = elements.Where(x => x.PropertyName.Equals(ArticoloProperties.CodiceSottoGruppo))
                                        .SingleOrDefault();
            if (s4 == null) {
                s4 = new SearchElement {
                    PropertyName = ArticoloProperties.CodiceSottoGruppo,
                    Comparer = GetComparerFromString(SelectedComparer23),
                    Value = CodSottoGruppoArticoli
                };
                search.AddSearch(s4);
            } else {
                s4.Comparer = GetComparerFromString(SelectedComparer23);
                s4.Value = CodSottoGruppoArticoli;
            }

            var s5 = elements.Where(x => x.PropertyName.Equals(ArticoloProperties.Codice))
                                    .SingleOrDefault();
            if (s5 == null) {
                s5 = new SearchElement {
                    PropertyName = ArticoloProperties.Codice,
                    Comparer = GetComparerFromString(SelectedComparer24),
                    Value = Articolo
                };
                search.Add(s5);
            } else {
                s5.Comparer = GetComparerFromString(SelectedComparer24);
                s5.Value = Articolo;
            }
        }

        /// <summary>
        /// Alias mode keeps a single condition on the alias property, with the comparer from
        /// SelectedComparer30.
        /// </summary>
        private void BuildAliasFilter() {
            SearchGroup search = Filters[TagFilters.Alias];
            var s1 = ((IEnumerable)search).Cast<SearchElement>()
                                        .Where(x => x.PropertyName.Equals(ArticoloProperties.Alias))
                                        .SingleOrDefault();

            if (s1 == null) {
                s1 = new SearchElement {
                    PropertyName = ArticoloProperties.Alias,
                    Comparer = GetComparerFromString(SelectedComparer30),
                    Value = Alias
                };
                search.AddSearch(s1);
            } else {
                s1.Comparer = GetComparerFromString(SelectedComparer30);
                s1.Value = Alias;
            }
        }

        /// <summary>
        /// The article code feeds three modes (code, description, codice parlante), but a change
        /// refreshes only the selected one. Example: with row 3 selected, a new code updates the
        /// element tied to SelectedComparer24, while the code mode's element keeps its old value
        /// until row 1 is selected and something changes.
        /// </summary>
        public string Articolo {
            get { return _articolo; }
            set {
                if (Equals(_articolo, value)) {
                    return;
                }

                _articolo = value;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("Articolo", false);
                }
            }
        }

        public string DescrizioneArticolo {
            get { return _descrizioneArticolo; }
            set {
                if (Equals(_descrizioneArticolo, value)) {
                    return;
                }

                _descrizioneArticolo = value;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("DescrizioneArticolo", false);
                }
            }
        }

        /// <summary>
        /// Family is the top of a cascade: changing it clears the subfamily, which clears the
        /// group, which clears the subgroup. Each cleared level runs UpdateFilter itself, and the
        /// cascade stops at the first level that is already null because of the equality check.
        /// </summary>
        public string CodFamiglia {
            get { return _codFamiglia; }
            set {
                if (Equals(_codFamiglia, value)) {
                    return;
                }

                _codFamiglia = value;
                // Cleared before this level's own UpdateFilter, so the rebuilt group never pairs
                // the new family with a stale subfamily.
                CodSottoFamiglia = null;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("CodFamiglia", false);
                    // FamigliaIsSelected is computed from _codFamiglia, so it is re-announced here
                    // instead of being assigned.
                    NotifyPropertyChanged(ToProperty(o => o.FamigliaIsSelected), false);
                }
            }
        }

        /// <summary>
        /// Second level of the cascade: a new subfamily clears the group code, and through it the
        /// subgroup.
        /// </summary>
        public string CodSottoFamiglia {
            get { return _codSottoFamiglia; }
            set {
                if (Equals(_codSottoFamiglia, value)) {
                    return;
                }

                _codSottoFamiglia = value;
                // Cleared before rebuilding so the group code can't outlive the subfamily it
                // belonged to.
                CodGruppoArticoli = null;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("CodSottoFamiglia", false);
                    NotifyPropertyChanged(ToProperty(o => o.SottoFamigliaIsSelected), false);
                }
            }
        }

        /// <summary>
        /// The getter is true when the family code is non-empty; the setter only stores
        /// _famigliaIsSelected and raises the notification.
        /// </summary>
        public bool FamigliaIsSelected {
            get { return !string.IsNullOrEmpty(_codFamiglia); }
            set {
                if (Equals(_famigliaIsSelected, value)) {
                    return;
                }

                _famigliaIsSelected = value;
                using (MessageContext()) {
                    NotifyPropertyChanged("FamigliaIsSelected", false);
                }
            }
        }

        /// <summary>
        /// Third level of the cascade: a new group code clears the subgroup before the filter is
        /// rebuilt.
        /// </summary>
        public string CodGruppoArticoli {
            get { return _codGruppoArticoli; }
            set {
                if (Equals(_codGruppoArticoli, value)) {
                    return;
                }

                _codGruppoArticoli = value;
                CodSottoGruppoArticoli = null;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("CodGruppoArticoli", false);
                    NotifyPropertyChanged(ToProperty(o => o.GruppoIsSelected), false);
                }
            }
        }

        /// <summary>
        /// True when a subfamily code is non-empty, which the CodSottoFamiglia setter re-announces
        /// after each change.
        /// </summary>
        public bool SottoFamigliaIsSelected {
            get { return !string.IsNullOrEmpty(_codSottoFamiglia); }
            set {
                if (Equals(_sottoFamigliaIsSelected, value)) {
                    return;
                }

                _sottoFamigliaIsSelected = value;
                using (MessageContext()) {
                    NotifyPropertyChanged("SottoFamigliaIsSelected", false);
                }
            }
        }

        /// <summary>
        /// Last level of the cascade, so changing it clears nothing else and only rebuilds the
        /// filter.
        /// </summary>
        public string CodSottoGruppoArticoli {
            get { return _codSottoGruppoArticoli; }
            set {
                if (Equals(_codSottoGruppoArticoli, value)) {
                    return;
                }

                _codSottoGruppoArticoli = value;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("CodSottoGruppoArticoli", false);
                }
            }
        }

        /// <summary>
        /// True when a group code is non-empty; the CodGruppoArticoli setter re-announces it.
        /// </summary>
        public bool GruppoIsSelected {
            get { return !string.IsNullOrEmpty(_codGruppoArticoli); }
            set {
                if (Equals(_gruppoIsSelected, value)) {
                    return;
                }

                _gruppoIsSelected = value;
                using (MessageContext()) {
                    NotifyPropertyChanged("GruppoIsSelected", false);
                }
            }
        }

        /// <summary>
        /// Value of alias mode's only condition; a change rebuilds the filter only while row 4 is
        /// selected.
        /// </summary>
        public string Alias {
            get { return _alias; }
            set {
                if (Equals(_alias, value)) {
                    return;
                }

                _alias = value;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("Alias", false);
                }
            }
        }

        /// <summary>
        /// True only while row 1 (code mode) is selected. Across the four getters exactly one is
        /// true for any selected row, and none when no row is selected. The string == compares
        /// values, not references.
        /// </summary>
        public bool IsVisible1 {
            get {
                if (_rowSelezionata == null) {
                    return false;
                }

                var selectedFilter = (string)((IDictionary<string, object>)
                        (Dictionary<string, object>)
                        _rowSelezionata.GetContent())[OrderColName];
                return selectedFilter == TagFilters.CodiceArticolo;

            }
            // Stores and notifies, but the getter recomputes from the selected row instead of
            // reading _isVisible1.
            set {
                if (Equals(_isVisible1, value)) {
                    return;
                }

                _isVisible1 = value;
                using (MessageContext()) {
                    NotifyPropertyChanged("IsVisible1", false);
                }
            }
        }

        /// <summary>
        /// True only while row 2 (description mode) is selected.
        /// </summary>
        public bool IsVisible2 {
            get {
                if (_rowSelezionata == null) {
                    return false;
                }

                var selectedFilter = (string)((IDictionary<string, object>)
                        (Dictionary<string, object>)
                        _rowSelezionata.GetContent())[OrderColName];
                return selectedFilter == TagFilters.DescrizioneArticolo;

            }
            set {
                if (Equals(_isVisible2, value)) {
                    return;
                }

                _isVisible2 = value;
                using (MessageContext()) {
                    NotifyPropertyChanged("IsVisible2", false);
                }
            }
        }

        /// <summary>
        /// True only while row 3 (codice parlante mode) is selected.
        /// </summary>
        public bool IsVisible3 {
            get {
                if (_rowSelezionata == null) {
                    return false;
                }

                var selectedFilter = (string)((IDictionary<string, object>)
                        (Dictionary<string, object>)
                        _rowSelezionata.GetContent())[OrderColName];
                return selectedFilter == TagFilters.CodiceParlante;

            }
            set {
                if (Equals(_isVisible3, value)) {
                    return;
                }

                _isVisible3 = value;
                using (MessageContext()) {
                    NotifyPropertyChanged("IsVisible3", false);
                }
            }
        }

        /// <summary>
        /// True only while row 4 (alias mode) is selected.
        /// </summary>
        public bool IsVisible4 {
            get {
                if (_rowSelezionata == null) {
                    return false;
                }

                var selectedFilter = (string) ((IDictionary<string, object>)
                        (Dictionary<string, object>)
                        _rowSelezionata.GetContent())[OrderColName];
                return selectedFilter == TagFilters.Alias;

            }
            set {
                if (Equals(_isVisible4, value)) {
                    return;
                }

                _isVisible4 = value;
                using (MessageContext()) {
                    NotifyPropertyChanged("IsVisible4", false);
                }
            }
        }

        /// <summary>
        /// Comparer for the code mode's article-code condition, as integer text taken from
        /// ComparersList; a change rebuilds the selected group.
        /// </summary>
        public string SelectedComparer01 {
            get { return _selectedComparer01; }
            set {
                if (Equals(_selectedComparer01, value)) {
                    return;
                }

                _selectedComparer01 = value;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("SelectedComparer01", false);
                }
            }
        }

        /// <summary>
        /// Comparer for the description mode's description condition.
        /// </summary>
        public string SelectedComparer10 {
            get { return _selectedComparer10; }
            set {
                if (Equals(_selectedComparer10, value)) {
                    return;
                }

                _selectedComparer10 = value;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("SelectedComparer10", false);
                }
            }
        }

        /// <summary>
        /// Comparer for the description mode's article-code condition.
        /// </summary>
        public string SelectedComparer11 {
            get { return _selectedComparer11; }
            set {
                if (Equals(_selectedComparer11, value)) {
                    return;
                }

                _selectedComparer11 = value;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("SelectedComparer11", false);
                }
            }
        }

        /// <summary>
        /// Comparer for the codice parlante mode's family condition.
        /// </summary>
        public string SelectedComparer20 {
            get { return _selectedComparer20; }
            set {
                if (Equals(_selectedComparer20, value)) {
                    return;
                }

                _selectedComparer20 = value;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("SelectedComparer20", false);
                }
            }
        }

        /// <summary>
        /// Comparer for the codice parlante mode's subfamily condition.
        /// </summary>
        public string SelectedComparer21 {
            get { return _selectedComparer21; }
            set {
                if (Equals(_selectedComparer21, value)) {
                    return;
                }

                _selectedComparer21 = value;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("SelectedComparer21", false);
                }
            }
        }

        /// <summary>
        /// Comparer for the codice parlante mode's group condition.
        /// </summary>
        public string SelectedComparer22 {
            get { return _selectedComparer22; }
            set {
                if (Equals(_selectedComparer22, value)) {
                    return;
                }

                _selectedComparer22 = value;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("SelectedComparer22", false);
                }
            }
        }

        /// <summary>
        /// Comparer for the codice parlante mode's subgroup condition.
        /// </summary>
        public string SelectedComparer23 {
            get { return _selectedComparer23; }
            set {
                if (Equals(_selectedComparer23, value)) {
                    return;
                }

                _selectedComparer23 = value;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("SelectedComparer23", false);
                }
            }
        }

        /// <summary>
        /// Comparer for the codice parlante mode's article-code condition.
        /// </summary>
        public string SelectedComparer24 {
            get { return _selectedComparer24; }
            set {
                if (Equals(_selectedComparer24, value)) {
                    return;
                }

                _selectedComparer24 = value;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("SelectedComparer24", false);
                }
            }
        }

        /// <summary>
        /// Comparer for the alias mode's only condition.
        /// </summary>
        public string SelectedComparer30 {
            get { return _selectedComparer30; }
            set {
                if (Equals(_selectedComparer30, value)) {
                    return;
                }

                _selectedComparer30 = value;
                UpdateFilter();
                using (MessageContext()) {
                    NotifyPropertyChanged("SelectedComparer30", false);
                }
            }
        }

        /// <summary>
        /// Combobox items, one per comparer that has a description; each Value is the enum's
        /// integer as invariant text, the same format GetComparerFromString parses.
        /// </summary>
        public RangeValuesList ComparersList { get; private set; }

        /// <summary>
        /// Populate Combobox of search operators.
        /// </summary>
        private void InitComparers() {
            ComparersList = new RangeValuesList();
            // Walks every SearchComparer member, so the list order follows the enum's declared
            // values.
            foreach (SearchComparer comparer in Enum.GetValues(typeof(SearchComparer))) {
                string description = SymbolizeComparer(comparer);
                // Comparers for which SymbolizeComparer returns null are left out of the list.
                if (description != null) {

                    var rvi = new RangeValueItem {
                        Value = Convert.ToString((int)comparer, CultureInfo.InvariantCulture),
                        Description = description
                    };
                    ComparersList.Add(rvi);
                }
            }

            // Every comparer starts at Like, stored as its integer text, the same format
            // the combobox items use.
            SelectedComparer01 = Convert.ToString((int)SearchComparer.Like, CultureInfo.InvariantCulture);
            SelectedComparer10 = Convert.ToString((int)SearchComparer.Like, CultureInfo.InvariantCulture);
            SelectedComparer11 = Convert.ToString((int)SearchComparer.Like, CultureInfo.InvariantCulture);
            SelectedComparer20 = Convert.ToString((int)SearchComparer.Like, CultureInfo.InvariantCulture);
            SelectedComparer21 = Convert.ToString((int)SearchComparer.Like, CultureInfo.InvariantCulture);
            SelectedComparer22 = Convert.ToString((int)SearchComparer.Like, CultureInfo.InvariantCulture);
            SelectedComparer23 = Convert.ToString((int)SearchComparer.Like, CultureInfo.InvariantCulture);
            SelectedComparer24 = Convert.ToString((int)SearchComparer.Like, CultureInfo.InvariantCulture);
            SelectedComparer30 = Convert.ToString((int)SearchComparer.Like, CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Translate a search comparer symbol into its description text.
        /// </summary>
        private static string SymbolizeComparer(SearchComparer comparer) {
            switch (comparer) {
                case SearchComparer.Eq:
                    return FrameworkServices.MessageComposer.GetDescriptionFromCode(3950);
                case SearchComparer.Like:
                    return FrameworkServices.MessageComposer.GetDescriptionFromCode(3937);
                case SearchComparer.StartWith:
                    return FrameworkServices.MessageComposer.GetDescriptionFromCode(3953);
                case SearchComparer.EndWith:
                    return FrameworkServices.MessageComposer.GetDescriptionFromCode(3873);
                case SearchComparer.Different:
                    return FrameworkServices.MessageComposer.GetDescriptionFromCode(3967);
                 case SearchComparer.NotLike:
                    return FrameworkServices.MessageComposer.GetDescriptionFromCode(3935);
                case SearchComparer.GreaterThan:
                    return FrameworkServices.MessageComposer.GetDescriptionFromCode(15596);
                case SearchComparer.SmallerThan:
                    return FrameworkServices.MessageComposer.GetDescriptionFromCode(33483);
                case SearchComparer.SmallerOrEqualThan:
                    return FrameworkServices.MessageComposer.GetDescriptionFromCode(56128);
                // Any member without a case here returns null, so InitComparers doesn't offer it
                // in the combobox.
                default:
                    return null;
            }
        }

        /// <summary>
        /// Turns a lambda such as o =&gt; o.IsVisible1 into the name "IsVisible1" for change
        /// notifications; when ReflectionHelper resolves no property, the result is an empty
        /// string.
        /// </summary>
        private static string ToProperty(Expression<Func<LookupArtFilterFormViewModel, object>> expr) {
            PropertyInfo prop = ReflectionHelper.PropertyInfo<LookupArtFilterFormViewModel>(expr);
            return prop != null ? prop.Name : string.Empty;
        }

        /// <summary>
        /// Parse a string value into the type the comboboxes' selected value are bound on.
        /// </summary>
        /// <param name="value">The value to translate from string</param>
        private static SearchComparer GetComparerFromString(string value) {
            // Integer text such as "2" parses to the member with value 2, and Enum.TryParse also
            // accepts member names. On null, empty or unparsable input, TryParse sets comparer to
            // its default, (SearchComparer)0.
            var comparer = (SearchComparer)0;
            Enum.TryParse(value, out comparer);
            return comparer;
        }
    }
}
