/*
 * Shows a 600 by 400 form holding a grid of state history records for the item whose Guid comes
 * from the caller's arguments. Init creates the view model, wraps it in a ModelBinder and sets it
 * as DataContext. Setup uses both, so Init has to run first. Setup reads the Guid, builds the grid
 * columns and binds the grid's data, image clicks and cell edits to the view model. It ends by
 * asking the view model to load its data.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.Services;

namespace SolraDex.AlyCE.UI.Components
{
  public class BRIRENEXStatiStoricoGridForm : BaseForm, IUIStoricoService
  {
    private BRIRENEXStatiStoricoGridViewModel _viewModel;

    public BRIRENEXStatiStoricoGridForm()
    {
      base.StartPosition = BaseForm.StartupPosition.StartOS;
      // Nascondo tooolbar
      base.ToolbarEnabled = false;
    }

    protected override string ComponentName { get { return null; } }

    protected override string FormName
    {
      get { return "Grid Storico Stati"; }
    }

    /// <summary>
    /// Filled in Setup from the json argument; the setter is internal, so only this assembly can
    /// change it.
    /// </summary>
    public Guid Guid { get; internal set; }

    protected override internal void Init(IComponentHost host)
    {
      base.Init(host);
      // Inizializza la ViewModel
      _viewModel = new BRIRENEXStatiStoricoGridViewModel(this);

      this.Binder = new Common.Binders.ModelBinder(this._viewModel);
      // Associo la ViewModel alla ui
      this.DataContext = _viewModel;
    }

    public override void Setup()
    {
      // Read before any control is built, so a missing or bad json argument stops Setup through
      // the exception rethrown by TryGetInfoFromArgs.
      Guid = TryGetInfoFromArgs();

      base.LayoutInfo = new AbsoluteLayoutInfo(new System.Windows.Size(600, 400));

      // Grid covers the whole form area from its top-left corner, with the grouping panel shown
      // and editing enabled.
      BRIRENEXGrid storicoGrid = new BRIRENEXGrid("StoricoStati", false, BRIRENEXGrid.ColsAutoMapping.AllCols)
      {
        LayoutInfo = new AbsoluteLayoutInfo(new System.Windows.Point(0, 0), new System.Windows.Size(600, 400)),
        PanelGrouping = true,
        Editable = true
      };
      this.AddControl(storicoGrid);

      storicoGrid.Columns.Add(new BaseColumn("id", "CO4I_ID", BRIRENEXGrid.ColumnType.Hidden)
      {
        Visible = false
      });
      storicoGrid.Columns.Add(new BaseColumn("id", "CO4C_IDSTATO", BRIRENEXGrid.ColumnType.Hidden)
      {
        Visible = false
      });
      storicoGrid.Columns.Add(new BaseColumn(FrameworkServices.MessageComposer.GetDescriptionFromCode(19306.ToLong()), "CO4I_DATAVALIDITA", BRIRENEXGrid.ColumnType.Date)
      {
        Width = 80,
        Editable = true
      });
      storicoGrid.Columns.Add(new BaseColumn(FrameworkServices.MessageComposer.GetDescriptionFromCode(17813.ToLong()), "CO4I_DATAGG", BRIRENEXGrid.ColumnType.Date)
      {
        Width = 80
      });
      storicoGrid.Columns.Add(new BaseColumn(FrameworkServices.MessageComposer.GetDescriptionFromCode(55078.ToLong()), "CO4C_IDSTATO", BRIRENEXGrid.ColumnType.SmallImageList)
      {
        Width = 120
      });
      storicoGrid.Columns.Add(new BaseColumn(FrameworkServices.MessageComposer.GetDescriptionFromCode(27340.ToLong()), "CO4B_DESCRIZIONE", BRIRENEXGrid.ColumnType.Hidden)
      {
        Width = 120
      });
      storicoGrid.Columns.Add(new BaseColumn(FrameworkServices.MessageComposer.GetDescriptionFromCode(59412.ToLong()), "FW07_DESCR", BRIRENEXGrid.ColumnType.Hidden)
      {
        Width = 80
      });
      // The auto column shows an information image for "1" and none for "0". The DEL column below
      // shows the delete image for "1", and its image clicks go to DeleteClick.
      storicoGrid.Columns.Add(new BaseColumn(FrameworkServices.MessageComposer.GetDescriptionFromCode(82367.ToLong()), "CO4I_AUTO", BRIRENEXGrid.ColumnType.TextList)
      {
        Width = 50,
        ImageList = new Dictionary<string, string>() { { "0", GridImage.None }, { "1", GridImage.Informazioni } }
      });
      storicoGrid.Columns.Add(new BaseColumn(string.Empty, "DEL", BRIRENEXGrid.ColumnType.TextList)
      {
        Width = 50,
        ImageList = new Dictionary<string, string>() { { "0", GridImage.None }, { "1", GridImage.Elimina } }
      });

      // Grid rows come from the view model's DataGrid property instead of being assigned directly.
      this.Binder.Add(storicoGrid, new GridDataPropertyBindingConfig("DataGrid"));
      this.Binder.Add(storicoGrid, new GridImageCommandPropertyBindingConfig("DeleteClick"));
      this.Binder.Add(storicoGrid, new GridlCellEditPropertyBindingConfig("CellEdited"));

      // Runs last, so the columns and bindings exist before the view model loads its data.
      InternalInit();
    }


    /// <summary>
    /// DataContext was set to the view model in Init, so this cast relies on Init having run.
    /// </summary>
    private void InternalInit()
    {
      ((BRIRENEXStatiStoricoGridViewModel)DataContext).LoadData();
    }

    /// <summary>
    /// Expects CallerInfo.Args to hold a non-null json entry and parses it as a Guid. A missing key
    /// or null value raises ArgumentException. Any error, including a parse failure, is logged as
    /// fatal and rethrown with its original stack.
    /// </summary>
    private Guid TryGetInfoFromArgs()
    {
      try
      {
        IDictionary<string, string> args = CallerInfo.Args;
        if (!args.ContainsKey("json"))
          throw new ArgumentException(string.Format("expected an IDictionary with a '{0}' key as argument", "json"));
        var json = args["json"];
        if (json == null)
          throw new ArgumentException(string.Format("expected a '{0}' string as argument, but was null", "json"));

        return json.FromJSON<Guid>();
      }
      catch (Exception ex)
      {
        Logger.Fatal(ex.Message);
        throw;
      }
    }
  }
}
