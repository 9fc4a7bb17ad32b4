/*
 * Runs a lookup over article options (variants) and adds a context menu of related actions. The
 * parameterless constructor sets the value extractor and, outside design mode, obtains an
 * IArticoloServiceContract from BizService; Init then reads the ConfComm licence flag through that
 * service, and ComponentAdded uses the flag for the ConfComm item's visibility. Article, variant
 * and state values are not stored here but read from runtime values by name, and the service uses
 * them both to build the lookup filter and to answer menu actions. Changes to the control's Value
 * are mirrored, trimmed, into the CurrentPartValue runtime value, and a subscribed handler can
 * enable or disable the lookup by identifier.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
using SolraDex.AlyCE.UI.Common.Components.Shortcuts;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;

namespace SolraDex.AlyCE.UI.Components
{
    public class TMSVarianteLookup : BaseTMSRuntimeValueLookup, ICanSubscribeSetRuntimeValueRequest, IVarianteProvider
    {
        /// <summary>
        /// Lookup added as a context-menu entry; ClickMenu ignores clicks whose parameter is a
        /// TMSLookup.
        /// </summary>
        TMSVarianteArticoloLookup _lkVarianteArticolo;
        private TMSContextMenuItem _mnuGestione;   
        private TMSContextMenuItem _mnuModDescrizione;   
        private TMSContextMenuItem _mnuHypermedia;
        private TMSContextMenuItem _mnuConfComm;
        /// <summary>
        /// Licence flag set in Init from the service and later by HandleConfComm; it drives the
        /// visibility of _mnuConfComm.
        /// </summary>
        private bool _confCommEnabled;
        /// <summary>
        /// Only the parameterless constructor assigns this, and not in design mode, so in those
        /// other cases it stays null.
        /// </summary>
        private readonly IArticoloServiceContract _service;
        /// <summary>
        /// Handler stored by Subscribe; its SetRuntimeValueRequest event feeds
        /// OnSetRuntimeValueRequest.
        /// </summary>
        private ICanHandleSetRuntimeValueRequest _setSubHandler;

        public TMSVarianteLookup(string lookupName) : base(lookupName)
        {
        }

        public TMSVarianteLookup() : this(TMSVarianteDescriptor.StandardLookupName)
        {
            // Joins entity root and property with an underscore, giving "OpzioneMG_MG5E_OPZIONE".
            var valueExtractor = string.Format("{0}_{1}", TMSVarianteDescriptor.OpzioneEntityRootName, TMSVarianteDescriptor.OpzionePropertyName);
            ValueExtractor = new[] { valueExtractor };

            // In design mode no service is created, so _service stays null.
            if (FrameworkServices.DesignProperties.IsDesignMode)
                return;

            IBizFactory bizService = new BizService();
            var fullClassName = string.Format("{0}.{1}", "SolraDex.Alyante.Biz.MG_TabelleModulo", "ArticoloService");
            _service = bizService.CreateBiz<IArticoloServiceContract>("SolraDex.Alyante.Biz.MG_TabelleModulo", fullClassName);
            // A failed creation is logged as fatal when that level is enabled, then aborts
            // construction with InvalidOperationException.
            if (_service == null)
            {
                var message = string.Format("'BizService' failed to create a 'IVarianteServiceContract' instance using assemblyName '{0}' and fullClassName '{1}'", "SolraDex.Alyante.Biz.MG_TabelleModulo", fullClassName);
                if (Logger.IsFatalEnabled())
                    Logger.Fatal(message);
                throw new InvalidOperationException(message);
            }
        }

        protected internal override void Init(UI.Common.Programs.IComponentHost host)
        {
            // The licence flag is read before base initialization; ComponentAdded copies it into
            // the ConfComm item's Visible property, so it needs to be set before ComponentAdded
            // runs.
            TestaLicenzaConfComm();
            base.Init(host);
        }

        private void TestaLicenzaConfComm()
        {
            _confCommEnabled = _service.TestLicenzeConfComm();
        }

        protected internal override void ComponentAdded()
        {
            base.ComponentAdded();

            // Items are added in a fixed order: management, variant-article lookup, description
            // edit, hypermedia, ConfComm; each clickable item routes to ClickMenu, which tells
            // them apart by comparing against these fields.
            _mnuGestione = new TMSContextMenuItem
                               {
                                   Caption = GetString(28281),
                                   Command = new UI.Common.Models.DelegateCommand(ClickMenu)
                               };
            ContextMenu.AddMenuItem(_mnuGestione);
            
            _lkVarianteArticolo = new TMSVarianteArticoloLookup()
            {
                Caption = GetString(65202)
            };

            ContextMenu.AddMenuItem(_lkVarianteArticolo);
            _mnuModDescrizione = new TMSContextMenuItem
                               {
                                   Caption = GetString(38178),
                                   Command = new UI.Common.Models.DelegateCommand(ClickMenu)
                               };
            // Registers Shift+F4 with application scope; the shortcut's text is then appended in
            // parentheses to the caption.
            var modDescrizioneShortCut = _mnuModDescrizione
                .AddShortcut(Key.F4)
                .With(ModifierKeys.Shift)
                .With(BaseShortcut.Scope.Application);
            _mnuModDescrizione.Caption += string.Format(" ({0})", modDescrizioneShortCut.Text);
            ContextMenu.AddMenuItem(_mnuModDescrizione);

            _mnuHypermedia = new TMSContextMenuItem
                               {
                                   Caption = GetString(29619),
                                   Command = new UI.Common.Models.DelegateCommand(ClickMenu)
                               };
            ContextMenu.AddMenuItem(_mnuHypermedia);

            // Visibility follows the licence flag read in Init; HandleConfComm can change it
            // later.
            _mnuConfComm = new TMSContextMenuItem
                                    {
                                        Caption = GetString(14939),
                                        Command = new UI.Common.Models.DelegateCommand(ClickMenu),
                                        Visible = _confCommEnabled
                                    };
            // Ctrl+F12 with application scope, its text appended to the caption the same way.
            var confCommIcon = _mnuConfComm
                .AddShortcut(Key.F12)
                .With(ModifierKeys.Control)
                .With(BaseShortcut.Scope.Application);
            _mnuConfComm.Caption += string.Format(" ({0})", confCommIcon.Text);
            ContextMenu.AddMenuItem(_mnuConfComm);
        }

        /// <summary>
        /// Dispatches by comparing the clicked item with the stored menu fields; an item matching
        /// none of them does nothing once the form check has passed.
        /// </summary>
        public void ClickMenu(object parameter)
        {
            if (parameter == null)
                throw new ArgumentNullException("parameter");

            // Clicks carrying a lookup, such as the variant-article entry, are ignored here.
            if (parameter is TMSLookup)
                return;

            // Any other non-null parameter must be a TMSContextMenuItem, otherwise the cast throws
            // InvalidCastException.
            var menu = (TMSContextMenuItem)parameter;
            var form = TryGetForm(true);
            if (form == null)
                throw new ArgumentException("expected NOT NULL baseForm for the component!", "parameter");

            if (menu.Equals(_mnuGestione))
            {
                // Starts program "1027" with the current company code and the variant position
                // taken from the CurrentCodVar runtime value.
                var info = new StartProgramInfo("1027", true);
                info.AddParam("CodiceDitta", AziendaCorrente.Codice.ToString());
                info.AddParam("PosizioneVariante", CurrentCodVar);
                form.StartProgram(info);
            }
            else if (menu.Equals(_mnuModDescrizione))
            {
                // Two guards run in order: a revoked description blocks the program before the
                // article code is even checked.
                if (IsDescrizioneArticoloRevocata)
                {
                    form.ShowMessageBox("Amministrazione", "L'esecuzione di questo programma non è consentita.",
                        TMSMessageBox.Style.Information);
                    return;
                }

                if (!IsArticoloValid)
                {
                    form.ShowMessageBox("Amministrazione", "Codice articolo non valido.", TMSMessageBox.Style.Information);
                    return;
                }

                var info = new StartProgramInfo("237", true);
                info.AddParam("CodiceArticolo", CodiceArticolo);
                info.AddParam("CodiceOpzione", CodiceVariante);
                form.StartProgram(info);
            }
            else if (menu.Equals(_mnuHypermedia))
            {
                if (!IsArticoloValid)
                {
                    form.ShowMessageBox("Amministrazione", "Il codice articolo impostato non è valido!",
                        TMSMessageBox.Style.Information);
                    return;
                }
                // The hypermedia code comes from the service for the current article and variant;
                // a null result is reported as a missing entity instead of starting hypermedia.
                var value = _service.GetCodiceHypermedia(CodiceArticolo, CodiceVariante);
                if (!value.HasValue)
                {
                    form.ShowMessageBox("HyperMedia", "Entità non esistente",
                            TMSMessageBox.Style.Information);
                    return;
                }
                form.StartHypermedia(value);
            }
            else if (menu.Equals(_mnuConfComm))
            {
                // Even when visible, the ConfComm item only shows an informational message.
                form.ShowMessageBox("Info", "Funzione attualmente disabilitata!",
                        TMSMessageBox.Style.Information);
            }
        }

        /// <summary>
        /// Returns false without calling the base when the DTO carries no filters; a null DTO
        /// throws.
        /// </summary>
        protected override bool BeforeStartLookup(LookupInfoDTO dto)
        {
            if (dto == null)
                throw new ArgumentNullException("dto");

            if (!dto.Filters.Any())
                return false;

            return base.BeforeStartLookup(dto);
        }

        /// <summary>
        /// Builds an AND group holding an inner group of MG5E_OPZIONE equality tests joined by OR,
        /// one per option returned by the service, plus CodicevarMg5f equal to CurrentCodVar. For
        /// options X and Y and code variant 3 this gives (MG5E_OPZIONE = X OR MG5E_OPZIONE = Y) AND
        /// CodicevarMg5f = 3.
        /// </summary>
        protected internal override FilterInfo GetLookupInfo()
        {
            var filterInfo = new FilterInfo();

            var rootFilter = new SearchGroup {Operator = SearchLogicalOperators.AND};

            var variantList = _service.RecuperaRstOpzioni(CodiceArticolo, CurrentCodVar, CodiceVariante);
            // With no options the method returns null instead of an empty filter.
            if (variantList == null || !variantList.Any())
                return null;

            var opzioniGroup = new SearchGroup();
            foreach (var opzione in variantList)
            {
                var opzSearchElement = new SearchElement
                                           {
                                               PropertyName = TMSVarianteDescriptor.OpzionePropertyName,
                                               Comparer = SearchComparer.Equal,
                                               Value = opzione.MG5E_OPZIONE,
                                               Operator = SearchLogicalOperators.OR
                                           };
                opzioniGroup.AddSearch(opzSearchElement);
            }
            rootFilter.AddSearch(opzioniGroup);

            rootFilter.AddSearch(TMSVarianteDescriptor.OpzioneCodVarPropertyName, SearchComparer.Equal, CurrentCodVar);
            filterInfo.Add(rootFilter);
            return filterInfo;
        }

        /// <summary>
        /// No-op when the flag is unchanged; otherwise stores it and updates the visibility of the
        /// ConfComm item found in the context menu.
        /// </summary>
        public void HandleConfComm(bool value)
        {
            if (Equals(_confCommEnabled, value))
                return;
            _confCommEnabled = value;
            ((TMSContextMenuItem)ContextMenu.MenuItems.SingleOrDefault(x => x.Equals(_mnuConfComm))).Visible = _confCommEnabled;
        }

        /// <summary>
        /// These properties read runtime values by key on every access; nothing is cached in this
        /// class.
        /// </summary>
        private bool IsDescrizioneArticoloRevocata
        {
            get { return GetRuntimeValue<bool>("IsDescrizioneArticoloRevocata"); }
        }

        public string CodiceArticolo
        {
            get { return GetRuntimeValue<string>("CodiceArticolo"); }
        }

        public bool IsInInsert
        {
            get { return GetRuntimeValue<bool>("IsInInsert"); }
        }

        public string CodiceVariante
        {
            get { return GetRuntimeValue<string>("CodiceVariante"); }
        }

        public string CurrentCodVar
        {
            get { return GetRuntimeValue<string>("CurrentCodVar"); }
        }

        public bool CurrentHaveRaggruppamento
        {
            get { return GetRuntimeValue<bool>("CurrentHaveRaggruppamento"); }
        }

        public object CurrentCodRaggruppamento
        {
            get { return GetRuntimeValue<object>("CurrentCodRaggruppamento"); }
        }

        /// <summary>
        /// The only runtime value this class also writes; TrySetValue keeps it in step with Value.
        /// </summary>
        public object CurrentPartValue
        {
            get { return GetRuntimeValue<object>("CurrentPartValue"); }
            set { SetRuntimeValue("CurrentPartValue", value); }
        }

        private bool IsArticoloValid
        {
            get { return GetRuntimeValue<bool>("IsArticoloValid"); }
        }

        /// <summary>
        /// After the base sets any property, only changes to ValueProperty are mirrored into
        /// CurrentPartValue.
        /// </summary>
        protected override void TrySetValue(DependencyProperty dp, object value, bool avoidEqualityCheck = false)
        {
            base.TrySetValue(dp, value, avoidEqualityCheck);
            if (dp != ValueProperty)
                return;

            var oldValue = CurrentPartValue;
            var newValue = base.Value;

            // Comparison uses the untrimmed Value, so a stored "A1" against a Value of "A1   "
            // still counts as a change and rewrites "A1".
            if (Equals(oldValue, newValue))
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("TMSVarianteLookup.TrySetValue(PartValue = Value) => values already in sync: ignoring change");
                return;
            }
            if (Logger.IsWarnEnabled())
                Logger.Warn("TMSVarianteLookup.TrySetValue: set TMSArticolo.PartValue from 'old' PartValue'{0}' to 'new' LookupValue'{1}'",
                            oldValue, newValue);

            // Null stays null, a string loses trailing whitespace ("A1   " becomes "A1"), and any
            // other non-string value becomes an empty string.
            var trimmedValue = newValue != null ?
                ((newValue as string ?? string.Empty).TrimEnd())
                : (string)null;

            CurrentPartValue = trimmedValue;
        }

        private void OnSetRuntimeValueRequest(object sender, SetRuntimeValueEventArgs args)
        {
            if (args == null)
                throw new ArgumentNullException("args");

            if (string.IsNullOrEmpty(args.Identifier))
                throw new ArgumentException("Identifier null", "args");

            // Only LookupEnabling is handled; any other identifier is ignored.
            switch (args.Identifier)
            {
                case Identifiers.LookupEnabling:
                    {
                        // Convert.ToBoolean maps null to false and parses strings such as "True";
                        // an unparsable string throws FormatException.
                        var value = Convert.ToBoolean(args.Value);
                        Enabled = value;
                    }
                    break;
            }
        }

        /// <summary>
        /// Explicit interface implementation, reachable only through
        /// ICanSubscribeSetRuntimeValueRequest; each call adds another event subscription and
        /// replaces the stored handler.
        /// </summary>
        void ICanSubscribeSetRuntimeValueRequest.Subscribe(ICanHandleSetRuntimeValueRequest handler)
        {
            if (handler == null)
                throw new ArgumentNullException("handler");

            _setSubHandler = handler;
            _setSubHandler.SetRuntimeValueRequest += OnSetRuntimeValueRequest;
        }

        #region Identifiers

        /// <summary>
        /// Identifier strings recognised by OnSetRuntimeValueRequest.
        /// </summary>
        internal static class Identifiers
        {
            internal const string LookupEnabling = "LookupEnabling";
        }
        #endregion
    }
}
