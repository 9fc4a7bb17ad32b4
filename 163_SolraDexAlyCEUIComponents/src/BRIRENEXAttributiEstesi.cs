using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Data;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Container;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Components.Document;
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Events;
using SolraDex.AlyCE.UI.Common.Events.Params;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Models.DataSources;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.Tracing;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.UI.Common.Components.Shared;
using SolraDex.AlyCE.UI.Common.Commands;

namespace SolraDex.AlyCE.UI.Components
{
    public class BRIRENEXAttributiEstesi : BRIRENEXFrame, IAttributiEstesiService, IComplexControlService, IWithBinderService
    {
        public static readonly DependencyProperty EntityWithExtensionProperty =
            DependencyProperty.Register("EntityWithExtension",
                typeof(IWithExtensionRoot), typeof(BRIRENEXAttributiEstesi),
                new PropertyMetadata(null,
                    OnEntityWithExtensionChanged));


        private static void OnEntityWithExtensionChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
            if (sender == null)
            {
                throw new ArgumentNullException("sender");
            }

            var atttributiEstesi = (BRIRENEXAttributiEstesi)sender;
            // Before Activate the change is ignored; Activate calls InternalInit itself, so the
            // model is loaded once with the value current at that time.
            if (!atttributiEstesi.IsActive)
                return;

            atttributiEstesi.InternalInit();
        }

        public IWithExtensionRoot EntityWithExtension
        {
            get { return ((IWithExtensionRoot)GetValue(EntityWithExtensionProperty)); }
            set
            {
                TrySetValue(EntityWithExtensionProperty, value, false);
            }
        }

        public INotifyPropertyChanged DataContext { get; private set; }
        public IBinder Binder { get; private set; }

        private BRIRENEXGrid _grid;
        private IAttributiEstesiAnagContract _lastAnaAttributoSelected;

        protected internal override void Init(IComponentHost host)
        {
            base.Init(host);
            InternalSetup();
        }

        /// <summary>
        /// The model is loaded before the controls are built, so the bindings added in
        /// CreateControls start from data that is already there.
        /// </summary>
        public override void Activate()
        {
            if (IsActive)
                return;
            InternalInit();
            CreateControls();
            base.Activate();
        }

        /// <summary>
        /// Runs from Init, before Activate, so Binder and DataContext exist when CreateControls
        /// adds bindings to them.
        /// </summary>
        private void InternalSetup()
        {
            var model = new BRIRENEXAttributiEstesiViewModel(this);
            Binder = new ModelBinder(model);
            DataContext = model;
        }

        public void CreateControls()
        {
            LayoutManager = new DockLayoutManager();
            IsScrollable = true;

            BRIRENEXFrame fr = new BRIRENEXFrame();
            fr.LayoutInfo = new DockLayoutInfo(DockStyle.Top, 35);
            fr.LayoutManager = new AbsoluteLayoutManager();
            AddControl(fr);

            BRIRENEXLabel _svuota = new BRIRENEXLabel();
            _svuota.LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 10), new Size(150, 25));
            _svuota.Caption = SessionMessageComposer.Current.GetDescriptionFromCode(53676);
            fr.AddControl(_svuota);

            BRIRENEXComboBox _svuotacombo = new BRIRENEXComboBox();
            _svuotacombo.LayoutInfo = new AbsoluteLayoutInfo(new Point(160, 8), new Size(200, 25));
            fr.AddControl(_svuotacombo);

            Binder.Add(_svuotacombo, new RangeValuesPropertyBindingConfig("Sottotipi"));
            Binder.Add(_svuotacombo, new SelectedItemPropertyBindingConfig("Sottotipo", BindingMode.TwoWay));
            Binder.Add(_svuotacombo, new EnabledPropertyBindingConfig("IsComboEnabled", BindingMode.OneWay));

            // Columns are mapped by hand, so every field looked up below must come from the
            // model's data; the grouping, delete, lookup and linked-management columns are
            // required and throw if absent.
            _grid = new BRIRENEXGrid("Attributi Estesi", true, BRIRENEXGrid.ColsAutoMapping.Manual);
            _grid.RowExpandStatus = BRIRENEXGrid.ExpandStatus.Expanded;
            _grid.LayoutInfo = new DockLayoutInfo();
            AddControl(_grid);
            Binder.Add(_grid, new GridSupendGetDataPropertyBindingConfig("SuspendGetData"));
            Binder.Add(_grid, new GridDataPropertyBindingConfig("Dati"));
            // The data bindings are added before Initialize and the focus and edit bindings after
            // it; keep this order when adding bindings.
            _grid.Initialize();
            Binder.Add(_grid, new GridRowFocusedPropertyBindingConfig("RowSelected"));
            Binder.Add(_grid, new GridlCellEditPropertyBindingConfig("CellEdited"));

            var gridColCO5G = _grid.Columns.GetColumnByFieldName("CO5G_DESCR");
            if (gridColCO5G == null)
            {
                throw new InvalidOperationException(string.Format("Column '{0}' NULL", "CO5G_DESCR"));
            }
            // Rows are grouped by the CO5G description; together with the expanded row state every
            // group starts open.
            _grid.GroupAdd(gridColCO5G, 0);
            var colCO5B = _grid.Columns.GetColumnByFieldName("CO5B_DESCR");
            if (colCO5B != null)
            {
                colCO5B.Editable = false;
            }
            var colCO5D = _grid.Columns.GetColumnByFieldName("CO5D_DESCR");
            if (colCO5D != null)
            {
                colCO5D.Editable = false;
            }

            BaseColumn canDeleteCol = _grid.Columns.GetColumnByFieldName("CanDelete");
            if (canDeleteCol == null)
            {
                throw new InvalidOperationException(string.Format("Column '{0}' NULL", "canDelete"));
            }
            canDeleteCol.Editable = false;
            canDeleteCol.ColType = BRIRENEXGrid.ColumnType.Image;
            // The cell value picks the icon: "0" shows none, "1" shows the action, so the model
            // has to fill these columns with those two strings.
            canDeleteCol.ImageList = new Dictionary<string, string>() { { "0", GridImage.None }, { "1", GridImage.Elimina } };
            BaseColumn canLookupCol = _grid.Columns.GetColumnByFieldName("CanLookup");
            if (canLookupCol == null)
            {
                throw new InvalidOperationException(string.Format("Column '{0}' NULL", "canLookup"));
            }
            canLookupCol.Editable = false;
            canLookupCol.ColType = BRIRENEXGrid.ColumnType.Image;
            canLookupCol.ImageList = new Dictionary<string, string>() { { "0", GridImage.None }, { "1", GridImage.Lookup } };
            BaseColumn gestioneCollegataCol = _grid.Columns.GetColumnByFieldName("CanGestioneCollegata");
            if (gestioneCollegataCol == null)
            {
                throw new InvalidOperationException(string.Format("Column '{0}' NULL", "canGestioneCollegata"));
            }
            gestioneCollegataCol.Editable = false;
            gestioneCollegataCol.ColType = BRIRENEXGrid.ColumnType.Image;
            gestioneCollegataCol.ImageList = new Dictionary<string, string>() { { "0", GridImage.None }, { "1", GridImage.GestioneCollegata } };


            BRIRENEXFrame FrameInfo = new BRIRENEXFrame(false);
            FrameInfo.LayoutInfo = new DockLayoutInfo(DockStyle.Bottom, 25);
            FrameInfo.LayoutManager = new AbsoluteLayoutManager();
            AddControl(FrameInfo);

            BRIRENEXLabel _message = new BRIRENEXLabel();
            _message.LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 7), new Size(300, 25));
            FrameInfo.AddControl(_message);
            Binder.Add(_message, new CaptionPropertyBindingConfig("DescrizioneAttributoSelezionato", BindingMode.OneWay));

            // Clicks on the image columns go to the model, which decides whether to delete, open
            // the lookup or open the linked management screen.
            Binder.Add(_grid, new GridImageCommandPropertyBindingConfig("GridImageClik"));

        }

        private void InternalInit()
        {
            using (this.MessageContext())
            {
                ((BRIRENEXAttributiEstesiViewModel)DataContext).Initialize(EntityWithExtension);
            }
        }

        /// <summary>
        /// The wrapper is created on first request and reused afterwards.
        /// </summary>
        IMessageContextService IComplexControlService.GetMessageContextService()
        {
            if (_messageContext == null)
            {
                _messageContext = new WrappedMessageContextService(this);
            }
            return _messageContext;
        }

        /// <summary>
        /// The model is disposed before the binder, and the binding on EntityWithExtension is
        /// cleared last so a later change cannot call InternalInit on a disposed panel.
        /// </summary>
        protected override void DisposeManagedResources()
        {
            base.DisposeManagedResources();

            var disposableModel = DataContext as IDisposable;
            if (disposableModel != null)
            {
                disposableModel.Dispose();
            }
            DataContext = null;

            if (Binder != null)
                Binder.Dispose();
            Binder = null;

            BindingOperations.ClearBinding(this, EntityWithExtensionProperty);
        }

        public void StartLookupGestioneCollegataRange()
        {
            // The linked management screen receives the entity's attribute type id as its only
            // parameter; the panel's Id serves as correlation id so the answer comes back here.
            var requestInfo = new StartProgramInfo("2018", true);
            requestInfo.AddParam("EntitaAttributo", EntityWithExtension.IdTipoAttributi.ToString());
            requestInfo.CorrelationId = Id.ToString();
            var controller = (ICanHandleGestioniCollegate)Host.CreateController(this);
            controller.StartProgram(requestInfo);
        }


        public void StartLookupRange(IAttributiEstesiAnagContract anagAttributo)
        {
            // The selected attribute must be stored before GetDTO runs, because both the filter
            // and the value extractor read it; a null attribute makes GetDTO throw.
            _lastAnaAttributoSelected = anagAttributo;
            var requestInfo = StartProgramInfo.Create(GetDTO(), Id);
            var controller = (ICanHandleGestioniCollegate)Host.CreateController(this);
            controller.StartProgram(requestInfo);
        }

        public void SetEditedValue(IRow row, string colName, object val)
        {
            //Guard
            if (_grid == null || !_grid.IsActive)
                return;

            //Body
            using (this.MessageContext())
            {
                BaseColumn col = _grid.Columns.GetColumnByFieldName(colName);
                if (col != null)
                {
                    _grid.SetEdited(row, col, val);
                }
            }
        }

        private LookupInfoDTO GetDTO()
        {
            FilterInfo filterInfo = new FilterInfo();

            // Restricts the lookup to the range rows of the attribute chosen last, so only its
            // allowed values are offered.
            filterInfo.Add("AttributiEstesiRangeCO_IdattributoCo5b", SearchComparer.Equal, _lastAnaAttributoSelected.Id);

            // The same field name serves as lookup name and as the only extractor, so the response
            // carries just that one value, which OnDataFromCalledProgramReceived reads back.
            string extractor = GetValueExtractor();
            LookupInfoDTO dto
                = new LookupInfoDTO
                {
                    LookupName = extractor,
                    ValueExtractor
                        = new[]
                        {
                            extractor
                        }
                };
            dto.OverrideFiltersStatus(filterInfo);
            return dto;
        }


        /// <summary>
        /// Maps the attribute's data type to the range field the lookup returns: 0 string, 1
        /// number, 2 note, 3 date. Any other code throws, so a new data type needs a case here
        /// before its lookup can open.
        /// </summary>
        private string GetValueExtractor()
        {
            var tipoDato = _lastAnaAttributoSelected.TipoDato;
            switch (tipoDato)
            {
                case 0:
                    return "AttributiEstesiRangeCO_Valorestr";
                case 1:
                    return "AttributiEstesiRangeCO_Valorenum";
                case 2:
                    return "AttributiEstesiRangeCO_Valorenota";
                case 3:
                    return "AttributiEstesiRangeCO_Valoredata";
                default:
                    throw new ArgumentOutOfRangeException(string.Format("tipoDato unhandled: {0}", tipoDato));

            }
        }

        public override bool OnDataFromCalledProgramReceived(ProgramInfoResponse response)
        {

            if (response == null)
            {
                throw new ArgumentNullException("response");
            }

            string json;
            // When the response carries no data the call still reports it as handled and nothing
            // in the grid changes.
            if (!Common.Helpers.UI.TryGetDataFromResponse(this, response, out json))
                return true;

            var _vm = (BRIRENEXAttributiEstesiViewModel)DataContext;
            // The called program is expected to return a JSON array with exactly one string;
            // Single throws if the array is empty or holds more than one value, so a multi-select
            // lookup would fail here rather than pick one.
            var val = Utils.FromJSON<string[]>(json).Single();
            // The value is written into the row that had focus when the answer arrived, through
            // the grid's edit path, so it is handled like a user edit of the Value column.
            SetEditedValue(_vm.RowSelected, "Value", val);

            return true;
        }

        private IMessageContextService _messageContext;
    }

#if false // a second copy of IAttributiEstesiService (IAttributiEstesiService.cs holds the one that is built)
    public interface IAttributiEstesiService
    {
        void StartLookupGestioneCollegataRange();
        void StartLookupRange(IAttributiEstesiAnagContract anagAttributo);
        void SetEditedValue(IRow row, string colName, object val);
    }
#endif

}
