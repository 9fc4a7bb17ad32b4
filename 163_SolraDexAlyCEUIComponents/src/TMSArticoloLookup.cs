/*
 * A lookup control for articles keeps its state in the base runtime-value store under string keys
 * and extends its context menu with actions that start other programs, open hypermedia or run the
 * commercial configuration. Outside design mode the constructor obtains the article business
 * service and throws if it cannot. Init asks that service whether the commercial-configuration
 * licence is active before base initialization runs. ComponentAdded builds the menu and uses that
 * flag as the initial visibility of the configuration item. Each TMSContextMenuItem created here
 * routes its command to ClickMenu, which dispatches on the item passed in.
 */
namespace SolraDex.AlyCE.UI.Components
{

    using System.Windows.Input;
    using System.Linq;
    using System.Collections.Generic;

    using Contracts = SolraDex.AlyCE.Shared.Contracts;
    using ShContracts = SolraDex.AlyCE.Shared.Contracts;
    using SolraDex.AlyCE.UI.Common.Components.Controls;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.UI.Common.Features;
    using SolraDex.AlyCE.UI.Common.Helpers;
    using SolraDex.AlyCE.UI.Common.Messages;
    using SolraDex.AlyCE.UI.Common.Models;
    using SolraDex.AlyCE.UI.Common.Programs;
    using SolraDex.AlyCE.UI.Common.Services;
    using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
    using SolraDex.AlyCE.UI.Common.Components.Shortcuts;

    /// <summary>
    /// The properties below are views onto named runtime values, so renaming a key string changes
    /// which value is read or written.
    /// </summary>
    public class TMSArticoloLookup : BaseTMSRuntimeValueLookup, IArticoloProvider, IHasFilterInfo
    {
        /// <summary>
        /// This item's command predicate always returns false, and ClickMenu returns at once if it
        /// does receive it.
        /// </summary>
        private TMSContextMenuItem _mnuGestione;
        /// <summary>
        /// This sub-code lookup is embedded in the context menu. Its ProgressivoValue and
        /// CurrentPartValue feed the sub-code program, and that program's result is written back
        /// into it.
        /// </summary>
        private TMSArticoloSottocodiciLookup _lkSubcodici;
        private TMSContextMenuItem _mnuGestioneSubCodici;

        private TMSContextMenuItem _mnuModDescrizione;
        private TMSContextMenuItem _mnuHypermedia;

        private TMSContextMenuItem _mnuConfComm;
        private TMSContextMenuItem _mnuLookupEstesa;
        /// <summary>
        /// Assigned only in the constructor, and left null when the constructor returns early in
        /// design mode.
        /// </summary>
        private readonly ShContracts.Services.IArticoloServiceContract _articoloService;

        public TMSArticoloLookup(string lookupName)
            : base(lookupName)
        {
            // In design mode the constructor stops here, so no business object is created and the
            // service stays null.
            if (FrameworkServices.DesignProperties.IsDesignMode)
            {
                return;
            }

            var assembly = "SolraDex.Alyante.Biz.MG_TabelleModulo";
            var fullClassName = $"{assembly}.ArticoloService";

            // CreateBiz builds the service from an assembly name and a full class name. A null
            // result is logged as fatal and turned into an InvalidOperationException, so an
            // instance built outside design mode always has a service.
            IBizService cs = new BizService();
            _articoloService = cs.CreateBiz<ShContracts.Services.IArticoloServiceContract>(assembly, fullClassName);
            if (_articoloService == null)
            {
                var errorMessage = $"'BizService' failed to create a '{nameof(Contracts.Services.IArticoloServiceContract)}' instance using assemblyName '{assembly}' and fullClassName '{fullClassName}'";

                if (Logger.IsFatalEnabled())
                    Logger.Fatal(errorMessage);

                throw new System.InvalidOperationException(errorMessage);
            }
        }

        protected internal override void Init(IComponentHost host)
        {
            // The licence flag must be set before base initialization, because the menu reads it
            // as the starting visibility of the configuration item.
            TestaLicenzaConfComm();
            base.Init(host);
        }

        private void TestaLicenzaConfComm()
        {
            _confCommEnabled = _articoloService.TestLicenzeConfComm();
        }

        /// <summary>
        /// Does nothing when the value is unchanged. Otherwise it updates the flag and the item's
        /// visibility. Single throws unless the configuration item appears exactly once in the
        /// menu, so ComponentAdded must have run first.
        /// </summary>
        public void HandleConfComm(bool value)
        {
            if (_confCommEnabled.Equals(value))
                return;

            _confCommEnabled = value;
            ((TMSContextMenuItem)this.ContextMenu.MenuItems.Single(x => x.Equals(_mnuConfComm))).Visible = _confCommEnabled;
        }

        /// <summary>
        /// Stays false until Init or HandleConfComm sets it.
        /// </summary>
        private bool _confCommEnabled = false;

        public void StartCliForLookup()
        {
        }

        protected internal override void ComponentAdded()
        {
            base.ComponentAdded();

            _mnuGestione = new TMSContextMenuItem
            {
                Caption = GetString(28281L),
                Command = new DelegateCommand(ClickMenu, (o) => false)
            };
            ContextMenu.AddMenuItem(_mnuGestione);
            
            _lkSubcodici = new TMSArticoloSottocodiciLookup { Caption = GetString(36295L) };
            ContextMenu.AddMenuItem(_lkSubcodici);

            // This item is enabled only while the runtime value IsTrattamentoCodDesVoci is true.
            _mnuGestioneSubCodici = new TMSContextMenuItem
            {
                Caption = GetString(28705L),
                Command = new DelegateCommand(ClickMenu, o => IsTrattamentoCodDesVoci)
            };
            // Shift+F4 is bound within the visual tree, and the shortcut's Text is appended to the
            // caption in parentheses so the menu shows the key combination.
            BaseShortcut shortcutGestioneSubCodiciMenuItem = _mnuGestioneSubCodici
                .AddShortcut(System.Windows.Input.Key.F4)
                .With(ModifierKeys.Shift)
                .With(BaseShortcut.Scope.VisualTree);
            _mnuGestioneSubCodici.Caption += string.Format(" ({0})", shortcutGestioneSubCodiciMenuItem.Text);
            ContextMenu.AddMenuItem(_mnuGestioneSubCodici);

            _mnuModDescrizione = new TMSContextMenuItem
            {
                Caption = GetString(38178L),
                Command = new DelegateCommand(ClickMenu)
            };
            ContextMenu.AddMenuItem(_mnuModDescrizione);

            _mnuHypermedia = new TMSContextMenuItem
            {
                Caption = GetString(29619L),
                Command = new DelegateCommand(ClickMenu)
            };
            BaseShortcut shortcutHyperMediaMenuItem = _mnuHypermedia
                .AddShortcut(System.Windows.Input.Key.F6)
                .With(ModifierKeys.Shift)
                .With(BaseShortcut.Scope.VisualTree);
            _mnuHypermedia.Caption += string.Format(" ({0})", shortcutHyperMediaMenuItem.Text);
            ContextMenu.AddMenuItem(_mnuHypermedia);

            //
            // La configurazione commerciale è visibile solo
            // se è attiva la licenza opportuna!
            //

            _mnuConfComm = new TMSContextMenuItem
            {
                Caption = GetString(14938L),
                Command = new DelegateCommand(ClickMenu),
                Visible = _confCommEnabled
            };
            BaseShortcut shortcutConfigCommercialMenuItem = _mnuConfComm
                .AddShortcut(System.Windows.Input.Key.O)
                .With(ModifierKeys.Control)
                .With(BaseShortcut.Scope.VisualTree);
            _mnuConfComm.Caption += string.Format(" ({0})", shortcutConfigCommercialMenuItem.Text);
            // Visibility here is a snapshot of the licence flag taken at menu construction; later
            // changes go through HandleConfComm.
            ContextMenu.AddMenuItem(_mnuConfComm);

            _mnuLookupEstesa = new TMSContextMenuItem
            {
                Caption = GetString(36265L),
                Command = new DelegateCommand(ClickMenu)
            };
            BaseShortcut shortcutLookupEstesaMenuItem = _mnuLookupEstesa
                .AddShortcut(System.Windows.Input.Key.F12)
                .With(ModifierKeys.Control)
                .With(BaseShortcut.Scope.VisualTree);
            _mnuLookupEstesa.Caption += string.Format(" ({0})", shortcutLookupEstesaMenuItem.Text);
            ContextMenu.AddMenuItem(_mnuLookupEstesa);

            // Added last and without a ClickMenu command, so it is not handled by the dispatcher.
            ContextMenu.AddMenuItem(new TMSArtCliForLookup());
        }

        //
        // Esposizioni da ViewModel coinvolte
        // con i relativi tipi nativi!
        //

        private string CodiceArticolo
        {
            // Reads and writes go straight to the runtime value named CodiceArticolo, with no
            // local caching.
            get { return base.GetRuntimeValue<string>("CodiceArticolo"); }
            set { base.SetRuntimeValue("CodiceArticolo", value); }
        }

        private string CodiceVariante
        {
            get { return base.GetRuntimeValue<string>("CodiceVariante"); }
            set { base.SetRuntimeValue("CodiceVariante", value); }
        }

        private string NomeClasseChiamante
        {
            get { return base.GetRuntimeValue<string>("NomeClasseChiamanteID"); }
            set { base.SetRuntimeValue("NomeClasseChiamanteID", value); }
        }

        private object ArrConfCommAttuale
        {
            get { return base.GetRuntimeValue<object>("ArrConfCommAttualeID"); }
            set { base.SetRuntimeValue("ArrConfCommAttualeID", value); }
        }

        /// <summary>
        /// Read-only here; this value is supplied by the view model and is checked by the
        /// description and hypermedia actions.
        /// </summary>
        private bool IsArticoloValid
        {
            get { return base.GetRuntimeValue<bool>("IsArticoloValid"); }
        }

        private bool IsTrattamentoCodDesVoci
        {
            get { return base.GetRuntimeValue<bool>("IsTrattamentoCodDesVoci"); }
        }

        /// <summary>
        /// Compares the parameter against the stored menu fields one after another and runs the
        /// first branch that matches. A parameter that matches none of them falls through and does
        /// nothing.
        /// </summary>
        public void ClickMenu(object parameter)
        {
            if (parameter == null)
                throw new System.ArgumentNullException("parameter");

            // A TMSLookup parameter is ignored, so the cast below only sees menu items.
            if (parameter is TMSLookup)
            {
                return;
            }

            var menu = (TMSContextMenuItem)parameter;
            // Every branch after this point needs the active form, either to show messages or to
            // start programs.
            var activeForm = TryGetForm(true);
            if (activeForm == null)
                throw new System.ArgumentNullException("excpected NOT NULL baseForm for the component!");

            if (menu.Equals(_mnuGestione) == true)
            {
                return;
            }

            if (menu.Equals(_mnuGestioneSubCodici) == true)
            {
                // The program receives the current company code, the sub-code lookup's
                // configurator progressive and its current sub-code. The callback receives the
                // program's response.
                var startProgramInfo = new StartProgramInfo("217", true);
                startProgramInfo.AddParam("CodiceDitta", AziendaCorrente.Codice.ToString());
                startProgramInfo.AddParam("ProgressivoConfiguratore", _lkSubcodici.ProgressivoValue.ToString());
                startProgramInfo.AddParam("Subcodice", _lkSubcodici.CurrentPartValue as string);

                activeForm.StartProgram(startProgramInfo, (programInfoResponse) =>
                {
                    // RetVal is deserialized as a JSON array and its first element is taken as the
                    // new sub-code. For example, a RetVal of ["A01"] sets CurrentPartValue to
                    // "A01", while an empty array or an empty string leaves the current sub-code
                    // unchanged.
                    string resultValue = (string)Utils.FromJSON<object[]>(programInfoResponse.RetVal).FirstOrDefault();
                    if (string.IsNullOrEmpty(resultValue))
                    {
                        return;
                    }

                    _lkSubcodici.CurrentPartValue = resultValue;
                });

                return;
            }

            if (menu.Equals(_mnuModDescrizione) == true)
            {
                //Start programma "237 - Modifica descrizione articolo alternativa" specificando codice articolo e opzione impostati nella lookup.

                if (IsDescrizioneArticoloRevocata)
                {
                    activeForm.ShowMessageBox("Amministrazione", "L'esecuzione di questo programma non è consentita.");
                    return;
                }

                //Se non ho un articolo valido non proseguo
                if (!IsArticoloValid)
                {
                    activeForm.ShowMessageBox("Amministrazione", "Codice articolo non valido.");
                    return;
                }

                //codiceArticolo e codiceOpzione sono già splittati
                //correttamente e CodiceArticolo contiene la PARTE CODICE del codice articolo
                var startProgramInfo = new StartProgramInfo("237", true);
                startProgramInfo.AddParam("CodiceArticolo", CodiceArticolo);
                startProgramInfo.AddParam("CodiceOpzione", CodiceVariante);
                
                activeForm.StartProgram(startProgramInfo);

                return;
            }

            if (menu.Equals(_mnuHypermedia) == true)
            {
                //
                // Gestione HyperMedia!
                //

                if (!IsArticoloValid)
                {
                    activeForm.ShowMessageBox("Amministrazione", "Il codice articolo impostato non è valido!");
                    return;
                }

                //
                // Il servizio torna un decimal nullable per supportare l'entità non trovata!
                //

                var rowHandle = _articoloService.GetCodiceHypermedia(CodiceArticolo);
                if ((rowHandle == null) || (rowHandle.HasValue == false))
                {
                    activeForm.ShowMessageBox("HyperMedia", "Entità non esistente");
                    return;
                }

                activeForm.StartHypermedia(rowHandle, null);
                return;
            }

            if (menu.Equals(_mnuConfComm))
            {
                //
                // Start Configurazione Commerciale!
                //

                var arrayControls = new List<List<object>>();
                // If the stored value is not a List<List<object>>, the cast exception is swallowed
                // and the empty list is used.
                try
                {
                    if (ArrConfCommAttuale != null)
                        arrayControls = (List<List<object>>)ArrConfCommAttuale;
                }
                catch
                {
                }

                // Null article and variant codes become empty strings, while the caller class name
                // and opening mode are passed unchanged.
                new ConfCommInfo
                {
                    CodiceArticolo = CodiceArticolo ?? string.Empty,
                    CodiceVariante = CodiceVariante ?? string.Empty,
                    ProgClassName = NomeClasseChiamante,
                    ModalitaAperturaConfComm = ModalitaAperturaConfComm,
                    ArrConfCommAttuale = arrayControls
                }
                .StartAction(activeForm, (response) =>
                {
                    //
                    // Gestione errori!
                    //

                    if (response.LastError.Number != 0)
                    {
                        // A nonzero error number shows the description both in an error box and in
                        // the status bar, and leaves the runtime values untouched.
                        string errorTitle = GetString((long)MessageCodesUI.Error);
                        string errorDescription = response.LastError.Description;
                        activeForm.ShowMessageBox(errorTitle, errorDescription, TMSMessageBox.Style.Error, (e) => { });
                        activeForm.ShowStatusBar(errorDescription);
                        return;
                    }

                    // An invalid variant ends the callback without changing anything.
                    if (response.ValiditaVariante == false)
                        return;

                    //
                    // Imposto il tutto!
                    //

                    CodiceArticolo = response.CodiceArticolo;
                    // The article, the variant and the control array are written back together, so
                    // the view model receives the configured values as one update.
                    CodiceVariante = response.CodiceVariante;
                    ArrConfCommAttuale = response.ArrayCtrl;
                });

                return;
            }

            //
            // Lookup estesa NON ANCORA SUPPORTATA
            //

            if (menu.Equals(_mnuLookupEstesa) == true)
            {
                activeForm.ShowMessageBox("Info", "Funzione non ancora supportata!\nE' già stato pianificato il PBI per la relativa gestione!", TMSMessageBox.Style.Information);
                return;
            }
        }

        private void SetConfCommStatus(string newValueCodArt, List<List<object>> newValueArray, bool forceValue)
        {
            if (forceValue)
            {
                CodArtCategorieCommercialiAttuale = newValueCodArt;
                ArrConfCommAttuale = newValueArray;
                return;
            }

            if (CodArtCategorieCommercialiAttuale != newValueCodArt)
            {
                CodArtCategorieCommercialiAttuale = newValueCodArt;
                ArrConfCommAttuale = null;
            }
        }

        //
        // Proprietà specifiche per la gestione
        // di alcuni elementi della lookup specifica dell'articolo
        //
        private string CodArtCategorieCommercialiAttuale { get; set; }

        //
        // Viste dal viewModel
        //

        public bool CercaSoloInMG66
        {
            get { return base.GetRuntimeValue<bool>("CercaSoloInMg66ID"); }
            set { base.SetRuntimeValue("CercaSoloInMg66ID", value); }
        }

        public ConfCommInfo.EnumModalitaAperturaConfComm ModalitaAperturaConfComm
        {
            // The mode is forwarded to ConfCommInfo when the commercial configuration is started.
            get { return base.GetRuntimeValue<ConfCommInfo.EnumModalitaAperturaConfComm>("ModalitaAperturaConfCommID"); }
            set { base.SetRuntimeValue("ModalitaAperturaConfCommID", value); }
        }

        public int CodCliFor
        {
            get { return base.GetRuntimeValue<int>("CodCliFor"); }
            set { base.SetRuntimeValue("CodCliFor", value); }
        }

        public int TipoCF
        {
            get { return base.GetRuntimeValue<int>("TipoCF"); }
            set { base.SetRuntimeValue("TipoCF", value); }
        }

        /// <summary>
        /// Read-only; the value comes from the runtime value IsInInsert.
        /// </summary>
        public bool IsInInsert
        {
            get { return base.GetRuntimeValue<bool>("IsInInsert"); }
        }

        public string TmpCodiceVariante
        {
            get; set;
        }

        private bool IsDescrizioneArticoloRevocata
        {
            // When this is true, the description-editing action shows a refusal message instead of
            // starting the program.
            get { return base.GetRuntimeValue<bool>("IsDescrizioneArticoloRevocata"); }
        }
    }
}
