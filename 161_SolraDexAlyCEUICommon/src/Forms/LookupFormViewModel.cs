/*
 * Backs a lookup form by holding the grid data, the selected row and the search text, and turning
 * the selection into the value handed back to the caller. Filters passed in lookupInfo are merged
 * into the query descriptor, while user-defined filters and the search-text filter go into the
 * current grid layout's FiltriAggiuntivi and are tracked so they can be taken out before being
 * replaced. Selecting a Row fills _lookupValues, which CanExport and TakeDataForCallerProgram
 * read, and Create makes the next return the CreateNewEntity marker instead. The filter editor and
 * the query builder run through LookupInfoWrapper callbacks that either update the layout or call
 * Initialize again.
 */
namespace SolraDex.AlyCE.UI.Common.Forms {

  using System;
  using System.Collections.Generic;
  using SolraDex.AlyCE.Common;
  using SolraDex.AlyCE.Query.Helpers;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row;
  using static SolraDex.AlyCE.UI.Common.Components.Controls.BRIRENEXGrid;
  using SolraDex.AlyCE.UI.Common.Helpers;
  using SolraDex.AlyCE.UI.Common.Models;
  using SolraDex.AlyCE.UI.Common.Services;
  using SolraDex.AlyCE.UI.Common.ViewModels;

  public class LookupFormViewModel : BaseLookupFormViewModel {

    /// <summary>
    /// Compared against the query builder's RetVal, and only this value makes the callback reload
    /// the data.
    /// </summary>
    internal const string QueryBuilderExport = "___QUERY_BUILDER_EXPORT___";

    /// <summary>
    /// Returned to the caller in place of the JSON values when Create was used.
    /// </summary>
    internal const string CreateNewEntity = "___CREATE_NEW_ENTITY___";

    private readonly IUIService _uiService;

    /// <summary>
    /// Holds only the filters that SearchText put into the layout, so the next assignment removes
    /// exactly those and leaves every other filter in place.
    /// </summary>
    private readonly IList<SearchGroup> _searchTextAddedFilters = new List<SearchGroup>();

    /// <summary>
    /// Holds one value per ValueExtractor field of the selected row, in the same order, and is null
    /// when no row is selected.
    /// </summary>
    private object[] _lookupValues;

    private IRow _row;

    private ColsAutoMapping _autoMapping;

    private IData _data;

    private String _searchText;

    /// <summary>
    /// Set by Create and cleared in the finally block of TakeDataForCallerProgram, so it affects a
    /// single return only.
    /// </summary>
    private Boolean _createConfirmed;

    internal LookupFormViewModel(IUIService uiService, LookupInfoDTO lookupInfo) : base(uiService, lookupInfo) {
      if (uiService == null) {
        throw new ArgumentNullException("uiService");
      }
      if (lookupInfo == null) {
        throw new ArgumentNullException("lookupInfo");
      }
      _uiService = uiService;
      // A null Filters becomes an empty group, so RetrieveQueryDescriptor can add it without a
      // null check.
      Filters = lookupInfo.Filters ?? new SearchGroup();
      UserDefinedFilters = new SearchGroup();
      AutoMapping = ColsAutoMapping.NextSetData;
    }

    internal SearchGroup Filters { get; private set; }

    internal SearchGroup UserDefinedFilters { get; private set; }

    public IRow Row {
      get { return _row; }
      set {
        // Selecting the same row again returns early, so the values are not re-extracted and no
        // notification is raised.
        if (Object.Equals(_row, value)) {
          return;
        }

        using (MessageContext()) {
          _row = value;

          if (_row != null) {
            // The cast throws InvalidCastException for any IRow that is not a RowQuery.
            RowQuery rowQuery = (RowQuery) _row;
            SetLookupValue(rowQuery);
          } else {
            _lookupValues = null;
          }

          NotifyPropertyChanged("Row");
        }
      }
    }

    /// <summary>
    /// Reads each field named in ValueExtractor from the row; for example, the extractor
    /// {"Code","Name"} yields a two-element array {code, name}. A null value keeps its slot and is
    /// only logged, so the array length always equals the extractor length.
    /// </summary>
    protected void SetLookupValue(RowQuery row) {
      if (row == null) {
        throw new ArgumentNullException("row");
      }

      String[] valueExtractor = ((LookupInfoDTO)LookupInfo).ValueExtractor;
      Object[] lookupValues = new Object[valueExtractor.Length];
      for (Int32 i = 0; i < valueExtractor.Length; i++) {
        String valueField = valueExtractor[i];
        Object value = row.GetValueByField(valueField);
        if (value == null && Logger.IsWarnEnabled()) {
          Logger.Warn("Unexpected 'null' value: ValueExtractor='{0}'", valueField);
        }

        lookupValues[i] = value;
      }

      _lookupValues = lookupValues;
    }

    public ColsAutoMapping AutoMapping {
      get { return _autoMapping; }
      set {
        if (Object.Equals(_autoMapping, value)) {
          return;
        }

        _autoMapping = value;
        NotifyPropertyChanged("AutoMapping");
      }
    }

    public IData Data {
      get { return _data; }
      set {
        _data = value;
        NotifyPropertyChanged("Data");
      }
    }

    public String SearchText {
      get { return _searchText; }
      set {
        _searchText = value;
        using (MessageContext()) {
          // Edits a clone and assigns it back once at the end, so the provider receives the whole
          // updated layout in one assignment.
          GridLayout currentGridLayout = (GridLayout) LayProvider.CurrentGridLayout.Clone();
          // Removing before adding keeps at most one search-text filter in the layout.
          RemovePreviousFilters(currentGridLayout, _searchTextAddedFilters);
          AddTextSearchFilter(CurrentQueryDescriptor, currentGridLayout, SearchText, _searchTextAddedFilters);
          LayProvider.CurrentGridLayout = currentGridLayout;
          NotifyPropertyChanged("SearchText");
        }
      }
    }

    private static void RemovePreviousFilters(GridLayout layout, ICollection<SearchGroup> addedFilters) {
      if (layout == null) {
        throw new ArgumentNullException("layout");
      }
      if (addedFilters == null) {
        throw new ArgumentNullException("addedFilters");
      }

      foreach (SearchGroup filter in addedFilters) {
        layout.FiltriAggiuntivi.Remove(filter);
      }
      addedFilters.Clear();
    }

    private static void AddTextSearchFilter(Query.QueryDescriptor queryDescriptor, GridLayout layout, String searchText, ICollection<SearchGroup> addedFilters) {
      if (queryDescriptor == null) {
        throw new ArgumentNullException("queryDescriptor");
      }
      if (layout == null) {
        throw new ArgumentNullException("layout");
      }
      if (addedFilters == null) {
        throw new ArgumentNullException("addedFilters");
      }

      // Null or empty text adds nothing, which is how clearing the search takes its filter out of
      // the layout.
      if (String.IsNullOrEmpty(searchText)) {
        return;
      }

      var filter = QueryDescriptorHelper.CreateSearchTextFilter(queryDescriptor, searchText);
      layout.FiltriAggiuntivi.Add(filter);
      addedFilters.Add(filter);
    }

    /// <summary>
    /// After the base setup, adds the user-defined filters to the current layout, builds a
    /// DataQuery over CurrentQueryDescriptor and publishes it through Data. It runs again after a
    /// query builder export.
    /// </summary>
    protected internal override void Initialize() {
      base.Initialize();

      GridLayout gridLayout = LayProvider.CurrentGridLayout;
      foreach (SearchNode filter in UserDefinedFilters ?? new SearchGroup()) {
        gridLayout.FiltriAggiuntivi.Add(filter);
      }

      IData data = new DataQuery(CurrentQueryDescriptor);
      if (Logger.IsInfoEnabled()) {
        Logger.Info("LookupQuery '{0}' fetched", LookupInfo.LookupName);
      }
      Data = data;
    }

    protected override void RetrieveQueryDescriptor() {
      base.RetrieveQueryDescriptor();

      // The caller's Filters are ANDed into the query's clause root rather than the layout, so
      // neither ResetLookupFilter nor SearchText ever removes them.
      QueryDescriptorHelper.AddFilters(CurrentQueryDescriptor.ClauseRoot, Filters, Query.FilterType.NodeGroupAnd);
    }

    public Boolean CanStartLookupFilter() {
      return LayProvider.CurrentGridLayout != null;
    }

    public void StartLookupFilterCol(Object obj) {
      BaseColumn col = obj as BaseColumn;
      if (col == null) {
        // Only a BaseColumn is accepted; any other argument, null included, throws.
        throw new ArgumentOutOfRangeException("obj", "il parametro deve essere una colonna");
      }

      InternalStartLookupFilter(col);
    }

    public void ResetLookupFilter() {
      foreach (SearchNode filter in UserDefinedFilters) {
        LayProvider.CurrentGridLayout.FiltriAggiuntivi.Remove(filter);
      }
      UserDefinedFilters.Clear();
      // Assigning through the setter also removes the earlier search filter and pushes the layout.
      // The user filters are taken out of the layout above, before the collection is cleared.
      SearchText = String.Empty;
    }

    public void StartLookupFilter() {
      InternalStartLookupFilter(null);
    }

    private void InternalStartLookupFilter(BaseColumn col) {
      // Stores the current layout and passes its id, the lookup name and the optional column's
      // FieldName to the filter action, so a null column leaves ColumnAlias null. The current user
      // filters are handed over as the starting state.
      String gridLayoutId = SetGridLayout(LayProvider.CurrentGridLayout);
      String colAlias = col == null ? null : col.FieldName;

      var filterInfo = new LookupFilterInfoDTO {
        LookupName = LookupInfo.LookupName,
        ColumnAlias = colAlias,
        GridLayoutId = gridLayoutId
      };
      filterInfo.OverrideFiltersStatus(UserDefinedFilters);

      LookupInfoWrapper<LookupFilterInfoDTO> lookupInfoWrapper = new LookupInfoWrapper<LookupFilterInfoDTO>(filterInfo);
      lookupInfoWrapper.StartAction(this, InternalStartLookupFilterCallback);
    }

    private void InternalStartLookupFilterCallback(LookupInfoWrapper<LookupFilterInfoDTO>.Response response) {
      if (response == null) {
        throw new ArgumentNullException("response");
      }

      LookupFilterInfoDTO filterInfo = response.FilterInfo;
      GridLayout gridLayout = GetGridLayout(filterInfo);

      // When the returned filters differ, the old user filters leave the layout before the new
      // ones are added, so none appear twice. A null result becomes an empty group.
      if (!Object.Equals(UserDefinedFilters, filterInfo.Filters)) {
        foreach (SearchNode filter in UserDefinedFilters) {
          gridLayout.FiltriAggiuntivi.Remove(filter);
        }

        UserDefinedFilters = filterInfo.Filters ?? new SearchGroup();

        foreach (SearchNode filter in UserDefinedFilters) {
          gridLayout.FiltriAggiuntivi.Add(filter);
        }
      }

      // The layout is reassigned even when the filters are unchanged.
      LayProvider.CurrentGridLayout = gridLayout;
    }

    public override Boolean CanExport() {
      // Export is possible only after a row has been selected with at least one ValueExtractor
      // field.
      return _lookupValues != null && _lookupValues.Length > 0;
    }

    public void StartQueryBuilder() {
      QueryBuilderInfoDTO queryBuilderInfo = new QueryBuilderInfoDTO {
        LookupName = LookupInfo.LookupName
      };
      LookupInfoWrapper<QueryBuilderInfoDTO> lookupInfoWrapper = new LookupInfoWrapper<QueryBuilderInfoDTO>(queryBuilderInfo);
      lookupInfoWrapper.StartAction(this, InternalStartQueryBuilderCallback);
    }

    private void InternalStartQueryBuilderCallback(LookupInfoWrapper<QueryBuilderInfoDTO>.Response response) {
      if (response == null) {
        throw new ArgumentNullException("response");
      }

      String retVal = response.RetVal;

      // Any other return value leaves the data and the mapping untouched.
      if (!Object.Equals(QueryBuilderExport, retVal)) {
        return;
      }

      // AutoMapping is set back to NextSetData before Initialize rebuilds Data.
      AutoMapping = ColsAutoMapping.NextSetData;
      Initialize();
    }

    public Boolean CanStartQueryBuilder() {
      return IsUserAdmin;
    }

    public Boolean QueryBuilderVisible {
      get { return CanStartQueryBuilder(); }
    }

    /// <summary>
    /// The flag makes the next TakeDataForCallerProgram return CreateNewEntity instead of the
    /// selected values.
    /// </summary>
    public void Create() {
      _createConfirmed = true;
      Export();
    }

    /// <summary>
    /// Returns CreateNewEntity when Create was requested, null when no row is selected, and
    /// otherwise the lookup values serialized by Utils.ToJSON. The finally block clears the create
    /// flag on every path, including the early returns.
    /// </summary>
    protected internal override String TakeDataForCallerProgram() {
      try {
        if (_createConfirmed) {
          if (Logger.IsInfoEnabled()) {
            Logger.Info("lookup request to create new entity");
          }
          return CreateNewEntity;
        }
        if (_lookupValues == null) {
          return null;
        }

        var retVal = Helpers.Utils.ToJSON(_lookupValues, false);
        if (Logger.IsInfoEnabled()) {
          Logger.Info("lookup returning value '{0}'", retVal);
        }
        return retVal;
      } finally {
        _createConfirmed = false;
      }
    }

    /// <summary>
    /// Casts the constructor's UI service, and the cast throws if that service does not implement
    /// IGridLayoutService.
    /// </summary>
    private IGridLayoutService LayProvider {
      get { return (IGridLayoutService) _uiService; }
    }
  }

}
