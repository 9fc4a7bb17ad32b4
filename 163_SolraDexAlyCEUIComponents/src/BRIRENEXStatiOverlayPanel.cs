/*
 * Builds an overlay panel that lists the given states in a grid grouped by flow, with a close
 * button in a strip above it. The constructor stores the state collection and sizes the panel from
 * its count. CreateControls lays out the strip and grid, fills the grid from GetGridData and binds
 * the controls to the parent's binder. It then calls HandleRowSelected to preselect a row on the
 * parent's view model. The dictionary keys written by GetGridData are the field names that the
 * columns and HandleRowSelected read, so all three must stay in step.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Format;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.UI.Components
{
  internal class BRIRENEXStatiOverlayPanel : BaseOverlayPanel
  {
    /// <summary>
    /// Source of the grid rows; GetGridData casts each item to Dal.RangeValueState.
    /// </summary>
    private SolraDex.AlyCE.Protocol.RangeValueCollection _availableStates;
    private BRIRENEXStati _parent;

    /// <summary>
    /// Set once in the constructor from the state count; PanelSize pairs it with the fixed width.
    /// </summary>
    private readonly double PanelHeight;
    private readonly double PanelWidth = 300;
    public BRIRENEXStatiOverlayPanel(SolraDex.AlyCE.Protocol.RangeValueCollection availableStates, BRIRENEXStati parent)
      : base(parent, true)
    {
      if (availableStates == null)
        throw new ArgumentNullException(nameof(availableStates));

      _availableStates = availableStates;
      _parent = parent;

      // One 22-unit slot per state plus three more for the strip and margins, e.g. 5 states give
      // (5 + 3) * 22 = 176, and an empty collection still gets 66.
      PanelHeight = (_availableStates.Count + 3) * 22;
    }

    public override System.Windows.Size PanelSize { get { return new Size(PanelWidth, PanelHeight); } }

    public override void CreateControls()
    {
      using (this.MessageContext())
      {
        LayoutManager = new DockLayoutManager();
        // Top strip, 30 high, that stacks its children horizontally and holds only the close
        // button.
        BRIRENEXFrame frame = new BRIRENEXFrame(false)
        {
          LayoutInfo = new DockLayoutInfo(DockStyle.Top, 30) { Margin = new Thickness(2, 8, 2, 2) },
          LayoutManager = new StackLayoutManager(Orientation.Horizontal, true)
        };
        AddControl(frame);
        BRIRENEXButton closeButton = new BRIRENEXButton()
        {
          LayoutInfo = new StackLayoutInfo(20),
          Style = BRIRENEXButton.ButtonStyle.ToolBarBtnLeft,
          Image = "logout"
        };
        frame.AddControl(closeButton);

        BRIRENEXGrid grid = new BRIRENEXGrid("AvailableStates", true, BRIRENEXGrid.ColsAutoMapping.AllCols)
          {
            LayoutInfo = new DockLayoutInfo(DockStyle.Fill) { Margin = new Thickness(2) },
            RowExpandStatus = BRIRENEXGrid.ExpandStatus.All
          };
        AddControl(grid);
        // The id and flag columns are hidden but still carry the values that HandleRowSelected and
        // the bindings read from each row.
        grid.Columns.Add(new BaseColumn("idFlusso", "idFlussoColName", BRIRENEXGrid.ColumnType.Hidden) { Visible = false });
        grid.Columns.Add(new BaseColumn("idStato", "idStatoColName", BRIRENEXGrid.ColumnType.Hidden) { Visible = false });
        grid.Columns.Add(new BaseColumn(FrameworkServices.MessageComposer.GetDescriptionFromCode(21091.ToLong()), "descriptionColName", BRIRENEXGrid.ColumnType.Hidden) { Width = 160 });
        // Color column with an empty header, formatted by the shared cell color and group
        // description functions.
        grid.Columns.Add(new BaseColumn(string.Empty, "colorColName", BRIRENEXGrid.ColumnType.Hidden) { Width = 20, CellsFormat = Common.Components.Controls.Grid.Format.Common.CellColorFunction, Convert = Common.Components.Controls.Grid.Format.Common.GroupDescFunction });
        // The validity date is the column marked editable; edits reach the parent through the
        // CellEdited binding.
        grid.Columns.Add(new BaseColumn(FrameworkServices.MessageComposer.GetDescriptionFromCode(17778.ToLong()), "validationDateColName", BRIRENEXGrid.ColumnType.Date) { Width = 90, Editable = true });
        var flussoCol = new BaseColumn(FrameworkServices.MessageComposer.GetDescriptionFromCode(27340.ToLong()), "flussoColName", BRIRENEXGrid.ColumnType.Hidden) { Visible = false };
        grid.Columns.Add(flussoCol);
        grid.Columns.Add(new BaseColumn("flgStatoDefault", "flgStatoDefColName", BRIRENEXGrid.ColumnType.Hidden)
        {
          Visible = false
        });
        grid.Columns.Add(new BaseColumn("flgFlussoDefault", "flgFlussoDefColName", BRIRENEXGrid.ColumnType.Hidden)
        {
          Visible = false
        });

        grid.Data = new DataGeneric(GetGridData(_availableStates));
        // Groups rows by the hidden flow description column, so each flow shows as its own group.
        grid.GroupAdd(flussoCol, 1);

        // The close button runs CloseGridForm while CanCloseGridForm allows it; the grid's focused
        // row, command and cell edits go to RowSelected, SelectState and CellEdited.
        _parent.Binder.Add(closeButton, new CommandPropertyBindingConfig("CloseGridForm","CanCloseGridForm"));
        _parent.Binder.Add(grid, new GridRowFocusedPropertyBindingConfig("RowSelected"));
        _parent.Binder.Add(grid, new CommandPropertyBindingConfig("SelectState"));
        _parent.Binder.Add(grid, new GridlCellEditPropertyBindingConfig("CellEdited"));

        // Runs after the data and bindings are set, since it reads grid.Data and writes the parent
        // view model's RowSelected.
        HandleRowSelected(grid);
      }
    }

    /// <summary>
    /// Picks the initial row. Among rows whose flow default flag is above zero, it takes the one
    /// whose state default flag is also above zero, else the first of them. With no such rows, it
    /// takes the first row whose state default flag is above zero, else the first row overall. An
    /// empty grid returns with nothing selected. For example, rows A (flow 0, state 1), B (flow 1,
    /// state 0) and C (flow 1, state 0) select B.
    /// </summary>
    private void HandleRowSelected(BRIRENEXGrid grid)
    {
      if (grid == null)
        throw new ArgumentNullException(nameof(grid));

      IEnumerable<IRow> rows = grid.Data.GetAllRows();
      if (!rows.Any())
        return;
      
      IEnumerable<IDictionary<string, object>> dicts = rows.Select(x => (IDictionary<string, object>)x.GetContent());
      IEnumerable<IDictionary<string, object>> filteredDicts = dicts.Where(x => Convert.ToInt16(x["flgFlussoDefColName"]) > 0);
      IDictionary<string, object> selection = null;
      // Se non c'è nessuna riga con Flusso Default attivo, cerco quella con lo stato di default, se non lo trovo prendo la prima
      if (!filteredDicts.Any())
      {
        selection = dicts.Where(x => Convert.ToInt16(x["flgStatoDefColName"]) > 0).FirstOrDefault();
        if (selection == null)
          selection = dicts.First(); 
      }
      else // Se ho righe con flussoDefault attivo
      {
        // SingleOrDefault expects at most one state default row among the flow default rows and
        // throws InvalidOperationException on two or more.
        selection = filteredDicts.Where(x => Convert.ToInt16(x["flgStatoDefColName"]) > 0).SingleOrDefault();
        if (selection == null)
          selection = filteredDicts.First();
      }

      ((BRIRENEXStatiViewModel)_parent.DataContext).RowSelected = rows.Where(x => ((IDictionary<string, object>)x.GetContent())["idFlussoColName"] == selection["idFlussoColName"] &&
                                                                             ((IDictionary<string, object>)x.GetContent())["idStatoColName"] == selection["idStatoColName"]).Single();
    }

    /// <summary>
    /// Turns each state into one dictionary keyed by the column field names. The flags are stored
    /// as read, so Convert.ToInt16 in HandleRowSelected can compare them with zero.
    /// </summary>
    private IEnumerable<IDictionary> GetGridData(SolraDex.AlyCE.Protocol.RangeValueCollection states)
    {
      if (states == null)
        throw new ArgumentNullException(nameof(states));
      
      IList<Dictionary<string, object>> res = new List<Dictionary<string, object>>();
      foreach (var item in states)
      {
        var dict = new Dictionary<string, Object>();
        Dal.RangeValueState state = (Dal.RangeValueState)item;
        var flgFlussoDefault = state.FlgFlussoDefault;
        dict.Add("idFlussoColName", state.IdFlusso);
        dict.Add("idStatoColName", state.Code);
        dict.Add("flussoColName", state.DescrFlusso);
        dict.Add("descriptionColName", state.Description);
        dict.Add("colorColName", state.Color);
        // Only rows of a default flow get a validity date: the stored date, or today when none is
        // stored, as a short date string in the current culture. Other rows get null.
        if (flgFlussoDefault > 0)
          dict.Add("validationDateColName", (state.DataValidita.HasValue ? (DateTime)state.DataValidita : DateTime.Today).ToShortDateString());
        else
          dict.Add("validationDateColName", null);
        dict.Add("flgStatoDefColName", state.FlgStatoDefault);
        dict.Add("flgFlussoDefColName", flgFlussoDefault);
        res.Add(dict);
      } // foreach
      return res;
    }
  }
}
