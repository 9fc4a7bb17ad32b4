/*
 * Shows the state history of one item in a grid and lets the user delete a history row or change
 * its date. LoadData asks StatoManager for the history records keyed by the service's Guid, sorts
 * them and wraps them in a DataGeneric; assigning that to DataGrid raises the change notification.
 * DeleteClick and the CellEdited setter both read the row's CO4I_ID, call the manager, then reload
 * the whole grid on success or show an error message on failure.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.ViewModels;

namespace SolraDex.AlyCE.UI.Components
{
    internal class BRIRENEXStatiStoricoGridViewModel : BaseViewModel
    {
        private StatoManager _manager;
        private IUIStoricoService _stoService;

        private IData _dataGrid;
        
        public BRIRENEXStatiStoricoGridViewModel(IUIStoricoService service) : base(service)
        {
            _stoService = service;
            _manager = new StatoManager();            
        }

        #region MessageCommand

        /// <summary>
        /// Expects an ICell. It acts only on the DEL column, and only when that cell's value
        /// converts to a positive integer. The delete runs inside the Yes/No callback, so nothing
        /// changes until the user answers Yes.
        /// </summary>
        public void DeleteClick(object param)
        {
            var cell = param as ICell;

            if (cell.Column.FieldName != "DEL")
                return;
            if (Convert.ToInt32(cell.Row.GetValueByColumn(cell.Column)) <= 0)
                return;

            IRow row = cell.Row;
            long id = Convert.ToInt64(row.GetValueByField("CO4I_ID"));

            this.MessageBox((int)MessageCodesUI.Warning, 82368,
                BRIRENEXMessageBox.Style.YesNo,
                res =>
                {
                    if (res == BRIRENEXMessageBox.Result.No)
                        return;

                    if (_manager.EliminaRecordStorico(id))
                        LoadData();
                    else
                        this.MessageBox((int)MessageCodesUI.Error,
                            74644, BRIRENEXMessageBox.Style.Error);
                }
            );
        }

        #endregion

        #region ViewModel methods

        public void LoadData()
        {
            var accessorData = _manager.GetInfoStorico(_stoService.Guid);
            // Descending order on CO4I_DATAGG puts the most recent history entry first.
            IList <Dictionary<string, object>> ds = accessorData.OrderByDescending(x => x["CO4I_DATAGG"]).ToList();

            DataGrid = new DataGeneric(ds);
        }
        public IData DataGrid
        {
            get { return _dataGrid; }
            set
            {
                if (Equals(value, _dataGrid))
                    return;

                _dataGrid = value;
                base.NotifyPropertyChanged("DataGrid");
            }
        }

        private ICellEdit _cellEdited;
        public ICellEdit CellEdited
        {
            set
            {
                // A null cell or empty text is ignored and not stored. Non-empty text that is not
                // a date throws instead of showing a message.
                string newDate = value == null ? null : (string)value.Value;
                if (String.IsNullOrEmpty(newDate))
                    return;

                _cellEdited = value;
                long id = Convert.ToInt64(_cellEdited.Row.GetValueByField("CO4I_ID"));

                DateTime dtNew;
                if (!DateTime.TryParse(newDate, out dtNew))
                    throw new InvalidOperationException("Parsing datetime in grid editing.");

                if (!_manager.AggiornaDataStorico(id, dtNew))
                    this.MessageBox((int)MessageCodesUI.Error,
                        25149, BRIRENEXMessageBox.Style.Error);
                else
                    LoadData();
            }

            get { return _cellEdited; }
        }
        #endregion
    }
}
