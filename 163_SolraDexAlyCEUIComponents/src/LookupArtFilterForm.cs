/*
 * Builds a fixed-layout filter form for article lookup: a left frame with a one-column sort grid,
 * four filter frames on the right placed in the same rectangle whose visibility is bound to
 * IsVisible1 to IsVisible4, and two command buttons along the bottom. Init creates the
 * LookupArtFilterFormViewModel, wraps it in a ModelBinder and makes it the DataContext. Setup then
 * builds every control and registers each binding on that Binder, so Init must run before Setup.
 * User input goes to view model properties named in the binding configs. The cascading family
 * lookups read their parent codes back from _viewModel when they are opened.
 */
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Programs;
using System;
using System.Windows;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Derives from BaseForm and overrides Setup and Init. ComponentName and FormName are
    /// overridden only to throw, so any base-class path that reads them for this form ends in
    /// NotSupportedException.
    /// </summary>
    [Obsolete("Le logiche sono ben più complesse. PBI #63934: Chiamata in Interop Lookup Estesa Articolo")]
    internal class LookupArtFilterForm : BaseForm
    {
        /// <summary>
        /// Sort grid created by CreateGrid. It is assigned inside CreateLeftPanel, so it stays null
        /// until Setup has run.
        /// </summary>
        private TMSGrid _grid;
        /// <summary>
        /// View model created in Init and used by both Binder and DataContext. The lookup
        /// InfoProvider lambdas in CreateCodParFrame read its codes each time they run, so it must
        /// be the same instance the bindings write to.
        /// </summary>
        private LookupArtFilterFormViewModel _viewModel;
        /// <summary>
        /// Property name used by the article field in CreateCodArtFrame, CreateDesArtFrame and
        /// CreateCodParFrame. All three bind to the same property, so a value set in one frame
        /// shows in the others.
        /// </summary>
        private const string ArticoloMG = "ArticoloMG";

        public override void Setup()
        {
            // The guard runs before Setup creates any control, so a missing CallerInfo stops the
            // build before anything is added.
            if (CallerInfo == null)
            {
                throw new ArgumentException("ExternalCallerInfo should be not null!");
            }
            // The caption, like every frame, label and button caption below, is resolved at Setup
            // time from a numeric message code through FrameworkServices.MessageComposer.
            Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(32432);

            // The overall area is 700 by 420. The left frame spans x 10 to 160 and the right
            // frames x 170 to 695, and both end at y 385 (10 + 375). The buttons sit below them,
            // at y 390 to 415.
            LayoutInfo = new AbsoluteLayoutInfo(new Size(700, 420));
            LayoutManager = new AbsoluteLayoutManager();

            // forma ridimensionabile 
            Resizable = true;

            // Each Create method calls Binder.Add, which relies on Init having already assigned
            // Binder.
            CreateLeftPanel();
            // Adds four frames with the identical position and size. Which one the user sees
            // depends on the IsVisible1 to IsVisible4 properties of the view model.
            CreateRightPanel();

            CreateBottomPanel();
        }

        /// <summary>
        /// Any read of this property throws NotSupportedException, so nothing may depend on it for
        /// this form.
        /// </summary>
        protected override string ComponentName
        {
            get { throw new NotSupportedException("LookupArtFilterForm.ComponentName should not be called"); }
        }

        protected override string FormName
        {
            // Same as ComponentName: every read of FormName throws NotSupportedException.
            get { throw new NotSupportedException("LookupArtFilterForm.FormName should not be called"); }
        }

        /// <summary>
        /// Base initialization must run first, because the view model is then built with this form
        /// as its argument.
        /// </summary>
        protected internal override void Init(IComponentHost host)
        {
            base.Init(host);
            _viewModel = new LookupArtFilterFormViewModel(this);
            // Binder and DataContext point at the same view model instance. The property names in
            // every binding config below are therefore resolved against
            // LookupArtFilterFormViewModel.
            Binder = new ModelBinder(_viewModel);
            DataContext = _viewModel;
        }

        private void CreateLeftPanel()
        {
            // pannello padre top left
            var leftTopPanel = new TMSFrame
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(10, 10), new Size(150, 375)),
                LayoutManager = new AbsoluteLayoutManager(),
                Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(42495)
            };
            // The frame is added to the form first, and the grid is then added inside it.
            AddControl(leftTopPanel);
            
            // griglia sinistra (ordinamento)
            _grid = CreateGrid();
            leftTopPanel.AddControl(_grid);
        }

        /// <summary>
        /// Builds the sort grid with a single integer column and binds it. Because it calls
        /// Binder.Add, it is only valid after Init.
        /// </summary>
        internal TMSGrid CreateGrid()
       {
            // Position (5, 15) is inside the left frame, which has its own AbsoluteLayoutManager.
            var grid = new TMSGrid("Ordinamento", false)
            {
                // definisce dimensioni e posizioni degli elementi
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 15), new Size(140, 365)),
                GridType = TMSGrid.GridTypes.None
            };

            // colonna ordinamento
            grid.Columns.Add(new BaseColumn(
                FrameworkServices.MessageComposer.GetDescriptionFromCode(42502),
                "ordinamento", TMSGrid.ColumnType.Integer, false)
            );
            
            // bind
            Binder.Add(grid, new GridDataPropertyBindingConfig("GridData"));
            // GridData supplies the rows and RowSelezionata receives the focused row, both on the
            // view model.
            Binder.Add(grid, new GridRowFocusedPropertyBindingConfig("RowSelezionata"));
            
            return grid;
        }

        /// <summary>
        /// Places the two buttons side by side, at x 500 to 595 and x 600 to 695. That leaves a
        /// 5-pixel gap and ends them at the same right edge, 695, as the right frames.
        /// </summary>
        private void CreateBottomPanel()
        {
            
            //crea i bottoni
            var buttonExport = new TMSButton
            {
                // definisce dimensioni e posizioni degli elementi 
                LayoutInfo = new AbsoluteLayoutInfo(new Point(500, 390), new Size(95, 25)),
                Style = TMSButton.ButtonStyle.Default,
                Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(3169)
            };

            var buttonCancel = new TMSButton
            {
                // definisce dimensioni e posizioni degli elementi 
                LayoutInfo = new AbsoluteLayoutInfo(new Point(600, 390), new Size(95, 25)),
                Style = TMSButton.ButtonStyle.Default,
                Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(2481)
            };
            // The buttons have no handlers here. They act only through command bindings: Export is
            // bound to the Export command, and Annulla is bound together with the CanAnnulla name.
            AddControls(
                // Seleziona
                buttonExport,
                // Chiudi
                buttonCancel);

            //export
            Binder.Add(buttonExport, new CommandPropertyBindingConfig("Export"));

            //annulla
            Binder.Add(buttonCancel, new CommandPropertyBindingConfig("Annulla", "CanAnnulla"));

        }

        /// <summary>
        /// The four frames share one grid of columns: label at x 15 to 115, comparer combo at x 120
        /// to 210, value at x 220 to 370 and lookup button at x 375 to 405.
        /// </summary>
        private void CreateRightPanel()
        {
            CreateCodArtFrame();
            CreateDesArtFrame();
            CreateCodParFrame();
            CreateAliasFrame();
        }

        /// <summary>
        /// Single-row frame, shown while IsVisible1 is true, holding one comparer and the article
        /// field.
        /// </summary>
        private void CreateCodArtFrame()
        {
            // pannello padre centrale
            var centralPanel = new TMSFrame
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(170, 10), new Size(525, 375)),
                LayoutManager = new AbsoluteLayoutManager(),
                Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(26827),
                HasBorder = true
            };
            AddControl(centralPanel);
            // Here the visibility binding is added after the frame is in the form. The other three
            // frames add the binding first and the frame second.
            Binder.Add(centralPanel,
                new VisiblePropertyBindingConfig("IsVisible1"));

            // etichetta Confronto
            var  labelConfronto = new TMSLabel
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(15, 20), new Size(100, 20)),
                Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(12021),
            };
            centralPanel.AddControl(labelConfronto);

            // Confronto 1
            var confronto1 = new TMSComboBox
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(120, 20), new Size(90, 20))
            };
            centralPanel.AddControl(confronto1);
            // Every comparer combo takes its choices from the same ComparersList but stores its
            // selection in its own SelectedComparer property. This keeps frames and rows from
            // overwriting each other's choice.
            Binder.Add(confronto1, new RangeValuesPropertyBindingConfig("ComparersList"));
            Binder.Add(confronto1, new SelectedItemPropertyBindingConfig("SelectedComparer01"));

            // articolo
            var tMSArticolo = new TMSArticolo
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(220, 20), new Size(1000000, 20))
            };
            centralPanel.AddControl(tMSArticolo);
            // Writes to the shared ArticoloMG property.
            Binder.Add(tMSArticolo, new ValuePropertyBindingConfig(ArticoloMG));
        }

        /// <summary>
        /// Two-row frame, shown while IsVisible2 is true. It has a comparer with a free-text
        /// description, then a comparer with the article field.
        /// </summary>
        public void CreateDesArtFrame()
        {
            // pannello padre centrale
            var centralPanel = new TMSFrame
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(170, 10), new Size(525, 375)),
                LayoutManager = new AbsoluteLayoutManager(),
                Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(26827),
                HasBorder = true
            };
            Binder.Add(centralPanel, 
                new VisiblePropertyBindingConfig("IsVisible2"));
            AddControl(centralPanel);

            #region 2 righe confronto

            // etichetta Confronto
            var labelConfronto = new TMSLabel
                                 {
                                     LayoutInfo = new AbsoluteLayoutInfo(new Point(15, 20), new Size(100, 20)),
                                     Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(21175),
                                 };
            centralPanel.AddControl(labelConfronto);

            // Confronto 1
            var confronto1 = new TMSComboBox
                             {
                                 LayoutInfo = new AbsoluteLayoutInfo(new Point(120, 20), new Size(90, 20))
                             };
 
            centralPanel.AddControl(confronto1);
            Binder.Add(confronto1, new RangeValuesPropertyBindingConfig("ComparersList")); 
            // The selection properties in this frame are SelectedComparer10 and
            // SelectedComparer11. The first frame uses 01, CreateCodParFrame uses 20 to 24 and
            // CreateAliasFrame uses 30.
            Binder.Add(confronto1, new SelectedItemPropertyBindingConfig("SelectedComparer10"));
 
            // Valore testo confronto1
            var tMSTextValue = new TMSTextValue
                                 {
                                     LayoutInfo = new AbsoluteLayoutInfo(new Point(220, 20), new Size(150, 20))
                                 };
            centralPanel.AddControl(tMSTextValue);
            // Free text goes to DescrizioneArticolo; there is no lookup for this row.
            Binder.Add(tMSTextValue, new ValuePropertyBindingConfig("DescrizioneArticolo"));

            // etichetta confronto
            var labelConfronto2 = new TMSLabel
                                  {
                                      LayoutInfo = new AbsoluteLayoutInfo(new Point(15, 50), new Size(100, 50)),
                                      Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(12021),
                                  };
            centralPanel.AddControl(labelConfronto2);
            
            // Confronto 2
            var confronto2 = new TMSComboBox
                             {
                                 LayoutInfo = new AbsoluteLayoutInfo(new Point(120, 50), new Size(90, 20))
                             };
           
            centralPanel.AddControl(confronto2);
            Binder.Add(confronto2, new RangeValuesPropertyBindingConfig("ComparersList"));
            Binder.Add(confronto2, new SelectedItemPropertyBindingConfig("SelectedComparer11"));
   
            // articolo
            var tMSArticolo = new TMSArticolo
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(220, 50), new Size(1000000, 20))
            };
            centralPanel.AddControl(tMSArticolo);
            // A second binding of ArticoloMG, sharing its value with the other article fields.
            Binder.Add(tMSArticolo, new ValuePropertyBindingConfig(ArticoloMG));
            #endregion
        }

        /// <summary>
        /// Five-row frame, shown while IsVisible3 is true. It holds four cascading code rows, each
        /// a text box paired with a lookup, followed by the article row. Rows step down by 30
        /// pixels, at y 20, 50, 80, 110 and 140.
        /// </summary>
        public void CreateCodParFrame()
        {
            // pannello padre centrale
            var centralPanel = new TMSFrame
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(170, 10), new Size(525, 375)),
                LayoutManager = new AbsoluteLayoutManager(),
                Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(26827),
                HasBorder = true
            };
            Binder.Add(centralPanel,
                        new VisiblePropertyBindingConfig("IsVisible3"));
            AddControl(centralPanel);

            #region 5 righe confronto
            
            // etichetta Confronto
            var labelConfronto = new TMSLabel
                                 {
                                     LayoutInfo = new AbsoluteLayoutInfo(new Point(15, 20), new Size(100, 20)),
                                     Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(12856),
                                 };
            centralPanel.AddControl(labelConfronto);
            
            // Confronto 1
            var confronto1 = new TMSComboBox
                             {
                                 LayoutInfo = new AbsoluteLayoutInfo(new Point(120, 20), new Size(90, 20))
                             };
            
            centralPanel.AddControl(confronto1);
            Binder.Add(confronto1, new RangeValuesPropertyBindingConfig("ComparersList"));
            Binder.Add(confronto1, new SelectedItemPropertyBindingConfig("SelectedComparer20"));

            // Valore testo confronto1
            var tMSTextValue1 = new TMSTextValue
                                {
                                    LayoutInfo = new AbsoluteLayoutInfo(new Point(220, 20), new Size(150, 20))
                                };

            // Family lookup; ValueExtractor names Famiglia_CodFam as the field it extracts from
            // the chosen record.
            var tMSLookup1 = new TMSLookup("Famiglia")
                             {
                                 LayoutInfo = new AbsoluteLayoutInfo(new Point(375, 20), new Size(30, 20)),
                                 ValueExtractor = new[] {"Famiglia_CodFam"}
                             };

            // binding value to codFamiglia
            var valueBinding1 = new ValuePropertyBindingConfig("CodFamiglia");
            // The text box and the lookup receive the same config object, so both are bound to
            // CodFamiglia.
            Binder.Add(tMSTextValue1, valueBinding1);
            Binder.Add(tMSLookup1, valueBinding1);
   
            centralPanel.AddControls(tMSTextValue1, tMSLookup1);
            
            var labelConfronto2 = new TMSLabel
                                  {
                                      LayoutInfo = new AbsoluteLayoutInfo(new Point(15, 50), new Size(100, 50)),
                                      Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(13508),
                                  };
            centralPanel.AddControl(labelConfronto2);
            
            // Confronto 2
            var confronto2 = new TMSComboBox
                             {
                                 LayoutInfo = new AbsoluteLayoutInfo(new Point(120, 50), new Size(90, 20))
                             };
         
            centralPanel.AddControl(confronto2);
            Binder.Add(confronto2, new RangeValuesPropertyBindingConfig("ComparersList"));
            Binder.Add(confronto2, new SelectedItemPropertyBindingConfig("SelectedComparer21"));

            // Valore testo confronto2
            var tMSTextValue2 = new TMSTextValue
                                {
                                    LayoutInfo = new AbsoluteLayoutInfo(new Point(220, 50), new Size(150, 20))
                                };
            // InfoProvider is a lambda, so the FilterInfo is built from _viewModel.CodFamiglia
            // when the lookup asks for it, not at setup. The sub-family list therefore follows
            // whichever family is current at that moment.
            var tMSLookup2 = new TMSLookup("SottoFamiglia")
                             {
                                 LayoutInfo = new AbsoluteLayoutInfo(new Point(375, 50), new Size(30, 20)),
                                 ValueExtractor = new[] {"SottoFamiglia_CodSfam"},
                                 InfoProvider = () => new FilterInfo{ {"CodFamMg53", _viewModel.CodFamiglia } }
                             };
            // binding value to codSottoFamiglia
            var valueBinding2 = new ValuePropertyBindingConfig("CodSottoFamiglia");
            Binder.Add(tMSTextValue2, valueBinding2);
            Binder.Add(tMSLookup2, valueBinding2);
            
            // enabled binding
            Binder.Add(tMSTextValue2, new EnabledPropertyBindingConfig("FamigliaIsSelected"));
            // The sub-family text box and lookup are enabled only while FamigliaIsSelected is
            // true, which ties this row to the family row above.
            Binder.Add(tMSLookup2, new EnabledPropertyBindingConfig("FamigliaIsSelected"));
            centralPanel.AddControls(tMSTextValue2, tMSLookup2);

            var labelConfronto3 = new TMSLabel
                                  {
                                      LayoutInfo = new AbsoluteLayoutInfo(new Point(15, 80), new Size(100, 50)),
                                      Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(12952),
                                  };
            centralPanel.AddControl(labelConfronto3);
            
            // Confronto 3
            var confronto3 = new TMSComboBox
                             {
                                 LayoutInfo = new AbsoluteLayoutInfo(new Point(120, 80), new Size(90, 20))
                             };
         
            centralPanel.AddControl(confronto3);
            Binder.Add(confronto3, new RangeValuesPropertyBindingConfig("ComparersList"));
            Binder.Add(confronto3, new SelectedItemPropertyBindingConfig("SelectedComparer22"));
            
            // Valore testo confronto3
            var tMSTextValue3 = new TMSTextValue
                                {
                                    LayoutInfo = new AbsoluteLayoutInfo(new Point(220, 80), new Size(150, 20))
                                };
            
            // The group lookup is filtered by both family and sub-family, read from the view model
            // at lookup time rather than captured here.
            var tMSLookup3 = new TMSLookup("GruppoArticoli")
                             {
                                 LayoutInfo = new AbsoluteLayoutInfo(new Point(375, 80), new Size(30, 20)),
                                 ValueExtractor = new[] { "GruppoArticoli_CodGruppo" },
                                 InfoProvider = () => new FilterInfo{ {"CodFamMg53", _viewModel.CodFamiglia }, {"CodSfamMg54", _viewModel.CodSottoFamiglia } }
                             };

            // binding value to codGruppoArticoli
            var valueBinding3 = new ValuePropertyBindingConfig("CodGruppoArticoli");
            Binder.Add(tMSTextValue3, valueBinding3);
            Binder.Add(tMSLookup3, valueBinding3);

            // enabled binding
            Binder.Add(tMSTextValue3, new EnabledPropertyBindingConfig("SottoFamigliaIsSelected"));
            // The group row is enabled by SottoFamigliaIsSelected, so it depends on the sub-family
            // row just as that row depends on the family row.
            Binder.Add(tMSLookup3, new EnabledPropertyBindingConfig("SottoFamigliaIsSelected"));
            centralPanel.AddControls(tMSTextValue3, tMSLookup3);

            var labelConfronto4 = new TMSLabel
                                  {
                                      LayoutInfo = new AbsoluteLayoutInfo(new Point(15, 110), new Size(100, 50)),
                                      Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(13512),
                                  };
            centralPanel.AddControl(labelConfronto4);

            // Confronto 4
            var confronto4 = new TMSComboBox
                             {
                                 LayoutInfo = new AbsoluteLayoutInfo(new Point(120, 110), new Size(90, 20))
                             };
         
            centralPanel.AddControl(confronto4);
            Binder.Add(confronto4, new RangeValuesPropertyBindingConfig("ComparersList"));
            Binder.Add(confronto4, new SelectedItemPropertyBindingConfig("SelectedComparer23"));

            // Valore testo confronto4
            var tMSTextValue4 = new TMSTextValue
                                {
                                    LayoutInfo = new AbsoluteLayoutInfo(new Point(220, 110), new Size(150, 20))
                                };
            // The sub-group lookup passes all three parent codes, CodFamMg53, CodSfamMg54 and
            // CodGruppoMg55, each read live from the view model.
            var tMSLookup4 = new TMSLookup("SottoGruppoArticoli")
                             {
                                 LayoutInfo = new AbsoluteLayoutInfo(new Point(375, 110), new Size(30, 20)),
                                 ValueExtractor = new[] { "SottoGruppoArticoli_CodSgruppo" },
                                 InfoProvider = () => new FilterInfo{ {"CodFamMg53", _viewModel.CodFamiglia }, {"CodSfamMg54", _viewModel.CodSottoFamiglia }, { "CodGruppoMg55", _viewModel.CodGruppoArticoli }}
                             };

            // binding value to codSottoGruppoArticoli
            var valueBinding4 = new ValuePropertyBindingConfig("CodSottoGruppoArticoli");
            Binder.Add(tMSTextValue4, valueBinding4);
            Binder.Add(tMSLookup4, valueBinding4);

            // enabled binding
            Binder.Add(tMSTextValue4, new EnabledPropertyBindingConfig("GruppoIsSelected"));
            // Enabled only while GruppoIsSelected is true. This completes the chain family,
            // sub-family, group, sub-group, where each row waits on the one above it.
            Binder.Add(tMSLookup4, new EnabledPropertyBindingConfig("GruppoIsSelected"));
            centralPanel.AddControls(tMSTextValue4, tMSLookup4);

            var labelConfronto5 = new TMSLabel
                                  {
                                      LayoutInfo = new AbsoluteLayoutInfo(new Point(15, 140), new Size(100, 50)),
                                      Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(12021),
                                  };
            centralPanel.AddControl(labelConfronto5);

            // Confronto 5
            var confronto5 = new TMSComboBox
                             {
                                 LayoutInfo = new AbsoluteLayoutInfo(new Point(120, 140), new Size(90, 20))
                             };
            
            centralPanel.AddControl(confronto5);
            Binder.Add(confronto5, new RangeValuesPropertyBindingConfig("ComparersList"));
            // The fifth row's selection goes to SelectedComparer24, the last of the 20 to 24
            // series in this frame.
            Binder.Add(confronto5, new SelectedItemPropertyBindingConfig("SelectedComparer24"));

            // articolo
            var tMSArticolo = new TMSArticolo
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(220, 140), new Size(1000000, 20))
            };
            centralPanel.AddControl(tMSArticolo);
            // A third binding of ArticoloMG, sharing its value with the article fields in the
            // first two frames.
            Binder.Add(tMSArticolo, new ValuePropertyBindingConfig(ArticoloMG));
            #endregion
        }

        /// <summary>
        /// Single-row frame, shown while IsVisible4 is true, holding a comparer and a free-text
        /// alias. It is the only frame given a Tag.
        /// </summary>
        public void CreateAliasFrame()
        {
            // pannello padre centrale
            var centralPanel = new TMSFrame
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(170, 10), new Size(525, 375)),
                LayoutManager = new AbsoluteLayoutManager(),
                Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(26827),
                HasBorder = true,
                Tag = 1
            };
            Binder.Add(centralPanel,
                new VisiblePropertyBindingConfig("IsVisible4"));
            AddControl(centralPanel);

            // etichetta Confronto
            var  labelConfronto = new TMSLabel
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(15, 20), new Size(100, 20)),
                Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(13024),
            };
            centralPanel.AddControl(labelConfronto);

            // Confronto 1
            var confronto1 = new TMSComboBox
                             {
                                 LayoutInfo = new AbsoluteLayoutInfo(new Point(120, 20), new Size(90, 20))
                             };
            centralPanel.AddControl(confronto1);
            Binder.Add(confronto1, new RangeValuesPropertyBindingConfig("ComparersList"));
            // Uses SelectedComparer30, kept apart from the comparer properties of the other three
            // frames.
            Binder.Add(confronto1, new SelectedItemPropertyBindingConfig("SelectedComparer30"));

            // Valore testo confronto
            var tMSTextValue = new TMSTextValue
                               {
                                   LayoutInfo = new AbsoluteLayoutInfo(new Point(220, 20), new Size(150, 20))
                               };
            centralPanel.AddControl(tMSTextValue);
            // Alias has no lookup, so the text box is its only input and writes straight to the
            // Alias property.
            Binder.Add(tMSTextValue, new ValuePropertyBindingConfig("Alias"));
        }        
    }
}
