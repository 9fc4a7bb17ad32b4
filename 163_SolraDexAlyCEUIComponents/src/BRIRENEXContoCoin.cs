/*
 * Provides a multi-part text control for entering an analytic account code. Its parts are built on
 * Activate from the group configurations read for CodicePdc, ordered by Progressivo. When a part
 * is typed it is completed, then checked by asking the account biz to decode the code assembled so
 * far; the result enables or clears the parts after it, and a later change of Value re-derives the
 * enabled parts the same way. Causale, Segno and TipoContoIndustriale drive UpdateFilter, which
 * keeps SearchFilters as an Or group of account-type tests passed to every decode. A paired lookup
 * reads Value, CodicePdc, SearchFilters and the typed prefix, and writes Value back, through
 * runtime value requests keyed by Identifiers.
 */
namespace SolraDex.AlyCE.UI.Components
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;
    using SolraDex.AlyCE.Shared.Contracts.Biz;
    using UI.Common.Components.Controls;
    using UI.Common.Layouts;
    using UI.Common.Models;
    using UI.Common.Services;
    using System.Windows;
    using System.Windows.Data;

    /// <summary>
    /// Parts is filled by InitParts during Activate. The part-handling methods below read it, and
    /// EsisteMastro, HandleEnablingParts and EnablingAllParts return early when it is empty.
    /// </summary>
    public class BRIRENEXContoCoin : BaseMultiTextControl,
        ICanSubscribeGetRuntimeValueRequest,
        ICanSubscribeSetRuntimeValueRequest,
        IContoCoinProvider,
        IHasFilterInfo
    {
        /// <summary>
        /// Created in InitParts. Its Decode is the existence test behind every part validation in
        /// EsisteMastro.
        /// </summary>
        private IContoAnaliticoBizContract _biz;
        /// <summary>
        /// Set only when the set-runtime-value subscriber is a BRIRENEXContoCoinLookup. While it is
        /// null, AdjustLookupLayout does nothing.
        /// </summary>
        private BRIRENEXContoCoinLookup _lookup;

        /// <summary>
        /// Returned under the "message" key by OnCurrentPartValueSet when the typed part does not
        /// decode.
        /// </summary>
        private const string MessageInvalidValueEntered = "Valore inserito non presente in archivio o non valido";

        /// <summary>
        /// Builds the parts from the group configuration of CodicePdc. Both biz objects are created
        /// first, and a null from the factory for either one is logged and thrown, so activation
        /// fails without them.
        /// </summary>
        protected override void InitParts()
        {
            IBizService bizService = new BizService();

            this._biz = (IContoAnaliticoBizContract)((IBizFactory)bizService).CreateBiz("ContoAnaliticoCIBiz");
            if (this._biz == null)
            {
                string errorMessage = @"'BizService' failed to create a 'IContoAnaliticoBizContract' instance using bizName 'ContoAnaliticoCIBiz'";
                if (Logger.IsErrorEnabled()) Logger.Error(errorMessage);
                throw new InvalidOperationException(errorMessage);
            }
            var gruppoBiz = (IGruppoContoAnaliticoBizContract)((IBizFactory)bizService).CreateBiz("GruppoContoAnaliticoCIBiz");
            if (gruppoBiz == null)
            {
                string errorMessage = @"'BizService' failed to create a 'IGruppoContoAnaliticoBizContract' instance using bizName 'GruppoContoAnaliticoBiz'";
                if (Logger.IsErrorEnabled()) Logger.Error(errorMessage);
                throw new InvalidOperationException(errorMessage);
            }

            // Parts is reset before the group is read. A missing group or an empty configuration
            // therefore leaves the control with zero parts rather than with parts from an earlier
            // call.
            this.Parts = new List<MultiTextPart>();

            // A null group returns with Parts empty and TipoPdc left as it was.
            var pdc = gruppoBiz.Read(this.CodicePdc);
            if (pdc == null)
            {
                return;
            }

            this.TipoPdc = pdc.TipoPDC;

            var configurazioni = pdc.Configurazioni;

            if (configurazioni == null || !configurazioni.Any()) {
                return;
            }

            // Progressivo order fixes the position each configuration takes in the assembled code.
            configurazioni = configurazioni.OrderBy(x => x.Progressivo);
            // part++ == 0 enables only the first part. With three configurations the parts start
            // enabled, disabled, disabled, and later parts open as earlier ones validate.
            int part = 0;
            foreach (var current in configurazioni)
            {
                var multiText = new MultiTextContoCoin(current)
                {
                    Alignment = MultiTextAlignmentType.Right,
                    Enabled = part++ == 0
                };
                this.Parts.Add(multiText);
            }
        }

        /// <summary>
        /// Selects the account group whose configuration shapes the parts and is sent with every
        /// decode and filter.
        /// </summary>
        public static readonly DependencyProperty CodicePdcProperty = DependencyProperty.Register(
            "CodicePdc",
            typeof(decimal),
            typeof(BRIRENEXContoCoin),
            new PropertyMetadata(0m, OnCodicePdcPropertyChanged, CoerceCodicePdcValueCallback));

        public decimal CodicePdc
        {
            get { return (decimal)this.GetValue(CodicePdcProperty); }
            set { TrySetValue(CodicePdcProperty, value); }
        }

        /// <summary>
        /// While the control is inactive the new value passes through. While it is active the
        /// current value is returned with a warning, so the change is dropped, because the parts
        /// and filter info were built from the old group at Activate.
        /// </summary>
        private static object CoerceCodicePdcValueCallback(DependencyObject sender, object baseValue)
        {
            if (sender == null)
            {
                throw new ArgumentNullException("sender");
            }
            
            var develConto = (BRIRENEXContoCoin) sender;
            if (!develConto.IsActive)
            {
                return baseValue;
            }
            if (Logger.IsWarnEnabled()) Logger.Warn("You can't set CodiceConto while control is Activated. Actually Not Supported.");
            return develConto.CodicePdc;
        }

        /// <summary>
        /// Returns at once when IsActive is already set. Filter info and parts both read CodicePdc.
        /// The lookup is aligned last, using this control's layout width after the width update.
        /// </summary>
        public override void Activate()
        {
            if (this.IsActive) return;

            base.Activate();
            InitializeFilterInfo();
            this.InitParts();
            this.UpdateComponentWidth();
            AdjustLookupLayout();
        }

        /// <summary>
        /// Throws when the array is null or its length differs from Parts.Count. Returns false when
        /// the entry at the first valid part index is null or empty, so no value is computed while
        /// the leading part is blank.
        /// </summary>
        internal override bool BeforeComputeValueFromParts(string[] arr)
        {
            if (arr == null)
            {
                throw new ArgumentNullException(nameof(arr));
            }
            if (arr.Length != this.Parts.Count)
            {
                throw new ArgumentException($"expected {this.Parts.Count} but was {arr.Length}", nameof(arr));
            }

            int firstValidIndex = this.GetFirstValidPartIndex();
            if (string.IsNullOrEmpty(arr[firstValidIndex]))
            {
                return false;
            }
            return true;
        }

        protected static void OnCodicePdcPropertyChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
        }

        /// <summary>
        /// Carries the group code under "CodicePc01", the same key the descriptor's
        /// GruppoPropertyName and the lookup's default filter use.
        /// </summary>
        private void InitializeFilterInfo()
        {
            this.Info = new FilterInfo();
            this.Info.Add("CodicePc01", this.CodicePdc);
        }

        /// <summary>
        /// Changing Causale, like Segno and TipoContoIndustriale, rebuilds SearchFilters through
        /// OnFilterPropertyChanged.
        /// </summary>
        public static readonly DependencyProperty CausaleProperty = DependencyProperty.Register(
            "Causale",
            typeof(string),
            typeof(BRIRENEXContoCoin),
            new PropertyMetadata(null, OnFilterPropertyChanged));

        public string Causale
        {
            get { return (string)this.GetValue(CausaleProperty); }
            set { TrySetValue(CausaleProperty, value); }
        }

        public static readonly DependencyProperty SegnoProperty = DependencyProperty.Register(
            "Segno",
            typeof(IndicatoreSegno),
            typeof(BRIRENEXContoCoin),
            new PropertyMetadata(IndicatoreSegno.Nessuno, OnFilterPropertyChanged));

        public IndicatoreSegno Segno
        {
            get { return (IndicatoreSegno)this.GetValue(SegnoProperty); }
            set { TrySetValue(SegnoProperty, value); }
        }

        /// <summary>
        /// Shared change callback for the three filter properties. It runs on every change, whether
        /// or not the control is active.
        /// </summary>
        protected static void OnFilterPropertyChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
            if (sender == null)
            {
                throw new ArgumentNullException("sender");
            }
            
            var develConto = (BRIRENEXContoCoin)(sender);
            develConto.UpdateFilter();
        }

        /// <summary>
        /// Picks one of two filter sources. The causale's account controls are used when the
        /// company's DatiGestionali exist with FlgConind 1, Causale is non-empty and Segno is not
        /// Nessuno; otherwise the TipoContoIndustriale flags are used. Either way SearchFilters
        /// ends as an Or group of Tipocontoci equality tests, or null for no restriction.
        /// </summary>
        private void UpdateFilter()
        {

            /* filtro sulla causale */
            if (this.AziendaCorrente.DatiGestionali != null && this.AziendaCorrente.DatiGestionali.FlgConind == 1 && !string.IsNullOrEmpty(this.Causale) && this.Segno != IndicatoreSegno.Nessuno) {
                /* leggo la causale */
                var causaleBiz = (ICausaleBizContract)((IBizFactory)new BizService()).CreateBiz("CausaleCIBiz");
                // A causale biz is created on each call that takes this branch. A null result is
                // logged and thrown, like in InitParts.
                if (causaleBiz == null)
                {
                    /*non e' possibile proseguire */
                    string errorMessage = @"'BizService' failed to create a 'ICausaleBizContract' instance using bizName 'CausaleBiz'";
                    if (Logger.IsErrorEnabled()) Logger.Error(errorMessage);
                    throw new InvalidOperationException(errorMessage);
                }
                // Segno is passed to the biz as its numeric enum value.
                var controlloCausale = causaleBiz.ReadControlloConto(this.Causale, (decimal)this.Segno);
                // No control record for this causale and sign means no filter. SearchFilters is
                // cleared rather than left from a previous causale.
                if (controlloCausale == null)
                {
                    //devo resettare il filtro e uscire
                    this.SearchFilters = null;
                    return;
                }
                //filtro da una causale
                var searchGroup = new SearchGroup();
                // Each set flag adds one account type. With no flag set, an empty group is still
                // assigned.
                if (controlloCausale.FlgColleg)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoDiCollegamento);
                if (controlloCausale.FlgTransit)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoTransitorio);
                if (controlloCausale.FlgCompet)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoDiCompetenza);
                if (controlloCausale.FlgCdc)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.CentroDiCosto);
                if (controlloCausale.FlgLavprog)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoDiLavorazioneOProgetti);
                if (controlloCausale.FlgMagaz)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoDiMagazzinoImmobilizzi);
                if (controlloCausale.FlgMarglordi)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoMarginiLordi);
                if (controlloCausale.FlgMargnetti)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoMarginiNetti);
                if (controlloCausale.FlgRisult)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoDiRisultato);
                if (controlloCausale.FlgAltritipi)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.AltroTipoDiConto);

                this.SearchFilters = searchGroup;
            }
            else
            {

                /* filtro sul tipo di conto */
                bool hasCollegamento = this.TipoContoIndustriale.HasFlag(TipologiaContoIndustriale.Collegamento);
                bool hasTransitorio = this.TipoContoIndustriale.HasFlag(TipologiaContoIndustriale.Transitorio);
                bool hasCompetenza = this.TipoContoIndustriale.HasFlag(TipologiaContoIndustriale.Competenza);
                bool hasCentroDiCosto = this.TipoContoIndustriale.HasFlag(TipologiaContoIndustriale.CentroDiCosto);
                bool hasLavorazione = this.TipoContoIndustriale.HasFlag(TipologiaContoIndustriale.LavorazioneOProgetti);
                bool hasMagazzino = this.TipoContoIndustriale.HasFlag(TipologiaContoIndustriale.MagazzinoImmobilizzi);
                bool hasMarginiLordi = this.TipoContoIndustriale.HasFlag(TipologiaContoIndustriale.MarginiLordi);
                bool hasMarginiNetti = this.TipoContoIndustriale.HasFlag(TipologiaContoIndustriale.MarginiNetti);
                bool hasRisultato = this.TipoContoIndustriale.HasFlag(TipologiaContoIndustriale.Risultato);
                bool hasAltroTipo = this.TipoContoIndustriale.HasFlag(TipologiaContoIndustriale.AltroTipo);
 
                // Every type selected and no type selected both mean no restriction, so
                // SearchFilters becomes null. For example, Collegamento alone gives one
                // Tipocontoci = ContoDiCollegamento element, and Collegamento with Risultato gives
                // two elements joined by Or.
                if ((hasCollegamento && hasTransitorio && hasCompetenza && hasCentroDiCosto
                    && hasLavorazione && hasMagazzino && hasMarginiLordi && hasMarginiNetti
                    && hasRisultato && hasAltroTipo)
                    || (!hasCollegamento && !hasTransitorio && !hasCompetenza && !hasCentroDiCosto
                        && !hasLavorazione && !hasMagazzino && !hasMarginiLordi && !hasMarginiNetti
                        && !hasRisultato && !hasAltroTipo))
                { 
                    this.SearchFilters = null;
                    return;
                }

                var searchGroup = new SearchGroup();

                if (hasCollegamento)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoDiCollegamento);
                if (hasTransitorio)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoTransitorio);
                if (hasCompetenza)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoDiCompetenza);
                if (hasCentroDiCosto)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.CentroDiCosto);
                if (hasLavorazione)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoDiLavorazioneOProgetti);
                if (hasMagazzino)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoDiMagazzinoImmobilizzi);
                if (hasMarginiLordi)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoMarginiLordi);
                if (hasMarginiNetti)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoMarginiNetti);
                if (hasRisultato)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.ContoDiRisultato);
                if (hasAltroTipo)
                    AddElementToGroup(searchGroup, IndicatoreTipoConto.AltroTipoDiConto);


                this.SearchFilters = searchGroup;
            }
        }

        /// <summary>
        /// Defaults to Tutti. SearchFilters stays null until one of the three filter properties
        /// changes.
        /// </summary>
        public static readonly DependencyProperty TipoContoIndustrialeProperty = DependencyProperty.Register(
            "TipoContoIndustriale",
            typeof(TipologiaContoIndustriale),
            typeof(BRIRENEXContoCoin),
            new PropertyMetadata(TipologiaContoIndustriale.Tutti, OnFilterPropertyChanged));

        public TipologiaContoIndustriale TipoContoIndustriale
        {
            get { return (TipologiaContoIndustriale)this.GetValue(TipoContoIndustrialeProperty); }
            set { TrySetValue(TipoContoIndustrialeProperty, value); }
        }

        /// <summary>
        /// Appends one equality test on "Tipocontoci", the descriptor's TipoContoCiPropertyName,
        /// with the Or operator. An account therefore matches when its type equals any added value,
        /// compared as the enum's integer value.
        /// </summary>
        private void AddElementToGroup(SearchGroup group, IndicatoreTipoConto tipoConto)
        {
            if (group == null)
            {
                throw new ArgumentNullException("group");
            }
            group.AddSearch(new SearchElement()
            {
                PropertyName = "Tipocontoci",
                Comparer = SearchComparer.Equal,
                Operator = SearchLogicalOperators.Or,
                Value = (int)tipoConto
            });
        }

        /// <summary>
        /// Null means no account-type restriction. Written only by UpdateFilter, passed to every
        /// Decode in EsisteMastro and served to the lookup under Identifiers.SearchFilters.
        /// </summary>
        public SearchNode SearchFilters { get; private set; }

        private TipoContoCoin TipoPdc { get; set; }
        /// <summary>
        /// Called with the index of the part just typed. Returns the base data plus "valid", and
        /// "message" on failure. The part is completed first, then validated by decoding parts 0
        /// through index with empty ones padded. The last part always counts as valid, because
        /// EsisteMastro accepts a range ending there without decoding.
        /// </summary>
        protected override IDictionary<string, object> OnCurrentPartValueSet(int index)
        {
            IDictionary<string, object> data = base.OnCurrentPartValueSet(index);
            var currentPart = this.Parts[index];

            this.CompleteCurrentPartValue(currentPart);
            
            currentPart.IsValid = this.EsisteMastro(0, index, true);
            data["valid"] = currentPart.IsValid;

            //abilito le part successive a seconda della validità della corrente
            for (int i = index + 1; i < this.Parts.Count; i++)
            {
                // Every later part follows the current part's validity and, unless read-only, is
                // emptied, so editing an earlier part discards what was typed after it. For
                // example, with three parts a valid edit of part 0 enables parts 1 and 2 and
                // clears both, while an invalid edit disables them.
                var nextPart = this.Parts[i];
                nextPart.Enabled = currentPart.IsValid;
                //applico la regola di svuotamento delle part successive
                if (!nextPart.Readonly)
                {
                    nextPart.Value = string.Empty;
                }
            }

            if (!currentPart.IsValid) {
                data["message"] = MessageInvalidValueEntered;
            }

            return data;
        }

        /// <summary>
        /// After the base handling, recomputes which parts are enabled from the new Value.
        /// </summary>
        protected override void OnValueChanged()
        {
            base.OnValueChanged();
            this.HandleEnablingParts();
        }
        private void HandleEnablingParts()
        {
            if (this.Parts == null || !this.Parts.Any())
            {
                return;
            }

            // Part 0 is always enabled. A null Value disables all the others.
            this.Parts[0].Enabled = true;
            if (this.Value == null)
            {
                this.EnablingAllParts(false);
                return;
            }

            int startIndex = 0;

            // last grows while the prefix of parts 0..last decodes, and stops at the first prefix
            // that does not. Because EsisteMastro accepts the last index outright, a fully
            // decodable code ends with last equal to Parts.Count. For example, with three parts
            // where part 0 decodes but parts 0..1 do not, last stops at 1: part 1 is enabled and
            // part 2 is disabled.
            int last = 0;
            do
            {
                if (!this.EsisteMastro(startIndex, last, false)) {
                    break;
                }
                else
                {
                    last++;
                }
            }
            while (last <= this.Parts.Count - 1);

            for (int i = 1; i < this.Parts.Count; i++)
            {
                this.Parts[i].Enabled = i <= last;
            }
        }

        /// <summary>
        /// Part 0 is left unchanged; only the parts after it are set.
        /// </summary>
        private void EnablingAllParts(bool value)
        {
            if (this.Parts == null || !this.Parts.Any())
            {
                return;
            }
            for (int i = 1; i < this.Parts.Count; i++)
            {
                this.Parts[i].Enabled = value;
            }
        }

        /// <summary>
        /// Does nothing when the computed value differs from the current Value. When they are
        /// equal, the control is marked dirty, so a recomputation that yields the same value is
        /// still flagged.
        /// </summary>
        internal override void AfterComputeValue(ref string newValue)
        {
            string oldValue = (string)this.Value;
            if (!object.Equals(newValue, oldValue))
                return;

            if (Logger.IsWarnEnabled()) Logger.Warn("SetDirty: detected an empty part AND newval == oldval");
            this.SetDirty();
        }

        /// <summary>
        /// Builds a code covering every part and asks the biz to decode it with SearchFilters; a
        /// non-null result means the code exists. Parts outside startIndex..toIndex contribute
        /// EmptyCharValue repeated Mask.NumChars times. For example, parts of 2, 3 and 2 characters
        /// holding "12", "345" and "" with range 0..1 give "12345" followed by two empty
        /// characters.
        /// </summary>
        private bool EsisteMastro(int startIndex, int toIndex, bool fillEmptyValue)
        {
            if (!this.Parts.Any())
            {
                return false;
            }

            // A range ending at the last part returns true with no decode.
            if (toIndex == this.Parts.Count - 1)
            {
                return true;
            }

            string codice = string.Empty;
            for (int i = 0; i < this.Parts.Count; i++)
            {
                string part = string.Empty;
                var currentPart = this.Parts[i];

                if (i >= startIndex && i <= toIndex)
                {
                    // Inside the range a non-empty value is taken as typed. An empty one is padded
                    // only when fillEmptyValue is set; otherwise it adds nothing and the code is
                    // shorter.
                    if (string.IsNullOrEmpty(currentPart.Value) && fillEmptyValue)
                    {
                        part = string.Join(string.Empty, Enumerable.Repeat(currentPart.EmptyCharValue, currentPart.Mask.NumChars));
                    }
                    codice += currentPart.Value;
                }
                else
                {
                    part = string.Join(string.Empty, Enumerable.Repeat(currentPart.EmptyCharValue, currentPart.Mask.NumChars));
                }

                codice += part;
            }

            var result = this._biz.Decode(this.CodicePdc, codice, this.SearchFilters);
            return result != null;
        }

        /// <summary>
        /// An empty part stays empty. If the first valid part is blank, the typed value is
        /// discarded, so no part holds a value while the leading part is blank. Otherwise the value
        /// is replaced by MultiTextPart.FillPart's completion using EmptyCharValue.
        /// </summary>
        private void CompleteCurrentPartValue(MultiTextPart currentPart)
        {
            if (string.IsNullOrEmpty(currentPart.Value)) {
                return;
            }

            var firstValidIndex = this.GetFirstValidPartIndex();

            if (string.IsNullOrEmpty(this.Parts[firstValidIndex].Value))
            {
                if (Logger.IsInfoEnabled()) Logger.Info("first part empty: value from part '{0}' invalidated", this.Parts.IndexOf(currentPart));
                currentPart.Value = string.Empty;

                return;
            }

            var completelyFilledPart = MultiTextPart.FillPart(currentPart, currentPart.EmptyCharValue);
            currentPart.Value = completelyFilledPart;
        }
        #region runtime values
        #region GetRuntimeValue

        /// <summary>
        /// Lets a handler read values from this control: the handler raises GetRuntimeValueRequest
        /// and reads args.Result.
        /// </summary>
        void ICanSubscribeGetRuntimeValueRequest.Subscribe(ICanHandleGetRuntimeValueRequest handler)
        {
            if (handler == null)
            {
                throw new ArgumentNullException("handler");
            }

            handler.GetRuntimeValueRequest += this.OnGetRuntimeValueRequest;
        }

        private void OnGetRuntimeValueRequest(object sender, GetRuntimeValueEventArgs args)
        {
            if (args == null)
            {
                throw new ArgumentNullException("args");
            }
            if (string.IsNullOrEmpty(args.Identifier))
            {
                throw new ArgumentException("Identifier null", nameof(args));
            }

            // Unknown identifiers set Cancel rather than throw.
            switch (args.Identifier)
            {
                case Identifiers.ContoValue:
                    args.Result = this.Value; return;

                case Identifiers.CodicePdc:
                    args.Result = this.CodicePdc; return;

                case Identifiers.SearchFilters:
                    args.Result = this.SearchFilters; return;

                case Identifiers.CurrentPartsLookupValue:
                    // Concatenates part values from the first part on, excluding the last part. It
                    // stops at the first editable part that still shows its placeholder or is not
                    // exactly Mask.NumChars long; read-only parts are always taken. For example,
                    // parts of 2, 3 and 2 characters holding "12", "34" and "56" give "12",
                    // because the second part is short and the third is never read. The lookup
                    // uses the result as a StartsWith prefix on Conto.
                    var builder = new System.Text.StringBuilder();
                    for (int i = 0; i < this.Parts.Count - 1; i++)
                    {
                        var currentPart = this.Parts[i];
                        var v = currentPart.Value ?? string.Empty;

                        if (!currentPart.Readonly && (string.Equals(v, currentPart.Placeholder) || v.Length != currentPart.Mask.NumChars))
                        {
                            break;
                        }
                        builder.Append(v);
                    }
                    args.Result = builder.ToString(); return;


                default:
                    args.Cancel = true; return;
            }
        }
        #endregion

        #region SetRuntimeValue

        /// <summary>
        /// Lets handlers push values into this control through SetRuntimeValueRequest.
        /// </summary>
        void ICanSubscribeSetRuntimeValueRequest.Subscribe(ICanHandleSetRuntimeValueRequest handler)
        {
            if (handler == null)
            {
                throw new ArgumentNullException("handler");
            }

            handler.SetRuntimeValueRequest += this.OnSetRuntimeValueRequest;
            // Only an BRIRENEXContoCoinLookup handler is kept, so that its layout can be aligned in
            // Activate. Any other handler just receives the event.
            BRIRENEXContoCoinLookup lookup = handler as BRIRENEXContoCoinLookup;
            if (null == lookup)
                return;
            _lookup = lookup;
        }

        /// <summary>
        /// When the lookup sits on about the same row, strictly within 5 units vertically either
        /// way, it is moved to start 5 units right of this control's right edge, keeping its own Y.
        /// For example, a control at X 100, Y 50 with width 200 and a lookup at Y 53 put the lookup
        /// at X 305; a lookup at Y 55 is left where it is.
        /// </summary>
        private void AdjustLookupLayout()
        {
            if (this._lookup == null)
                return;

            double contocoinOrdinate = this.LayoutInfo.Pos.Y;
            double lookupOrdinate = this._lookup.LayoutInfo.Pos.Y;
            double threshold = 5;
            if (lookupOrdinate - threshold < contocoinOrdinate && contocoinOrdinate < lookupOrdinate + threshold) {
                double contocoinWidth = this.LayoutInfo.Size.Width;
                double contocoinLayoutInfoPosX = this.LayoutInfo.Pos.X;
                ((ILayoutInfoSet)this._lookup.LayoutInfo).Pos = new Point(contocoinLayoutInfoPosX + contocoinWidth + threshold, this._lookup.LayoutInfo.Pos.Y);
            }
        }

        private void OnSetRuntimeValueRequest(object sender, SetRuntimeValueEventArgs args)
        {
            if (args == null)
            {
                throw new ArgumentNullException("args");
            }
            if (string.IsNullOrEmpty(args.Identifier))
            {
                throw new ArgumentException("Identifier null", nameof(args));
            }

            switch (args.Identifier)
            {
                // ContoValue is the only writable identifier and sets Value, which in turn runs
                // OnValueChanged. Every other identifier cancels.
                case Identifiers.ContoValue:
                    this.Value = args.Value; return;

                default:
                    args.Cancel = true; return;
            }
        }
        #endregion
        #endregion
        /// <summary>
        /// After the base cleanup, removes the bindings on the four registered properties, so their
        /// sources no longer push values into the disposed control.
        /// </summary>
        protected override void DisposeManagedResources()
        {
            base.DisposeManagedResources();
            BindingOperations.ClearBinding(this, CodicePdcProperty);
            BindingOperations.ClearBinding(this, CausaleProperty);
            BindingOperations.ClearBinding(this, SegnoProperty);
            BindingOperations.ClearBinding(this, TipoContoIndustrialeProperty);
        }

        /// <summary>
        /// Keys shared with BRIRENEXContoCoinLookup for runtime value requests. Both sides must use
        /// the same strings.
        /// </summary>
        internal static class Identifiers
        {
            internal const string ContoValue = "ContoValue";
            internal const string CodicePdc = "CodicePdc";
            internal const string SearchFilters = "SearchFilters";
            internal const string CurrentPartsLookupValue = "CurrentPartsLookupValue";
        } 
    }
}
