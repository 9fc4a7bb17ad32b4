/*
 * Product-code input control that splits the code into one MultiTextArticolo part per article
 * configuration. Each part is validated and given defaults through an article business service,
 * and the control exchanges named runtime values with attached lookups. InitParts must run first,
 * because it creates the service and the parts that later methods index. Lookups attach through
 * the two Subscribe methods, and their requests are dispatched on the Identifiers strings.
 * Properties such as CodiceVariante have no local storage; they are read and written by raising
 * this control's own get/set events. _lastFocusedIndex, set on focus, tells part-level requests
 * which segment they act on.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Data;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Layouts;
using static SolraDex.AlyCE.UI.Common.Messages.ConfCommInfo;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Services;
using UIHelper = SolraDex.AlyCE.UI.Common.Helpers.UI;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// classe derivata da MultiText specifica per i Codici Prodotti (Alyante)
    /// </summary>
    public class TMSArticolo : BaseMultiTextControl,
        ICanSubscribeGetRuntimeValueRequest, ICanSubscribeSetRuntimeValueRequest, ICanHandleSetRuntimeValueRequest,
        ICanHandleGetRuntimeValueRequest, IArticoloProvider, IHasFilterInfo
    {
        #region private fields

        /// <summary>
        /// Created in InitParts; validation, default values and the permission check all go through
        /// it.
        /// </summary>
        private IArticoloServiceContract _articoloService;
        /// <summary>
        /// Client/supplier lookup taken from a linked article lookup's context menu; while it is
        /// null, StartCliForLookup only logs a warning.
        /// </summary>
        private TMSArtCliForLookup _artCliForLk;
        /// <summary>
        /// Multicast handlers backing the explicit get/set interface events; both are cleared on
        /// dispose.
        /// </summary>
        private EventHandler<SetRuntimeValueEventArgs> _setHandler;
        private EventHandler<GetRuntimeValueEventArgs> _getHandler;
        /// <summary>
        /// Stays -1 until a part is focused. While it is -1, CurrentPartValue and ProgressivoValue
        /// requests return no result, and IsTrattamentoCodDesVoci returns false.
        /// </summary>
        private int _lastFocusedIndex = -1;

        #endregion

        #region properties

        public bool CercaSoloInMG66 { get; set; }

        /// <summary>
        /// Registered with Confezione as its default; any binding on it is cleared on dispose.
        /// </summary>
        public static readonly DependencyProperty ModalitaAperturaConfCommProperty = DependencyProperty
            .Register("ModalitaAperturaConfComm",
            typeof(EnumModalitaAperturaConfComm),
            typeof(TMSArticolo),
            new PropertyMetadata(EnumModalitaAperturaConfComm.Confezione));

        public EnumModalitaAperturaConfComm ModalitaAperturaConfComm
        {
            get
            {
                return (EnumModalitaAperturaConfComm)GetValue(ModalitaAperturaConfCommProperty);
            }
            set
            {
                // The setter goes through TrySetValue, so the override below runs too, although
                // that override acts only for ValueProperty.
                TrySetValue(ModalitaAperturaConfCommProperty, value);
            }
        }

        public bool IsInInsert { get; set; }
        public int CodCliFor { get; set; }
        public int TipoCF { get; set; }
        /// <summary>
        /// Holds a variant code until the next Value assignment through TrySetValue, which copies a
        /// non-blank value into CodiceVariante and resets this property to null.
        /// </summary>
        public string TmpCodiceVariante { get; set; }

        /// <summary>
        /// With no get subscriber the getter returns null, and with no set subscriber the value
        /// written is dropped.
        /// </summary>
        public string CodiceVariante
        {
            get { return GetRuntimeValue<string>(Identifiers.CodiceVariante); }
            set { SetRuntimeValue(Identifiers.CodiceVariante, value); }
        }

        public object ArrConfCommAttuale
        {
            get { return GetRuntimeValue<object>(Identifiers.ArrConfCommAttualeID); }
            set { SetRuntimeValue(Identifiers.ArrConfCommAttualeID, value); }
        }

        public string NomeClasseChiamante { get; set; }

        /// <summary>
        /// Write-only flag published under a literal key that is not in Identifiers; if an attached
        /// set handler cancels it, SetRuntimeValue throws.
        /// </summary>
        public bool ArticoloIsChanged
        {
            set { SetRuntimeValue(@"ArticoloIsChanged", value); }
        }

        /// <summary>
        /// Marks counter parts as not evaluated; a null sender throws before the cast.
        /// </summary>
        protected static void OnIsInInsertChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
            if (sender == null)
                throw new ArgumentNullException("sender");

            // forziamo refresh
            ((TMSArticolo)sender).InvalidateCounters();
        }

        #endregion

        #region core

        /// <summary>
        /// Loads the article service by assembly and class name, logging a fatal error and throwing
        /// InvalidOperationException if it cannot be created. It then builds the parts.
        /// </summary>
        protected override void InitParts()
        {
            const string domain = @"SolraDex.Alyante.Biz.MG_TabelleModulo";
            var serviceType = String.Format(@"{0}.{1}", domain, @"ArticoloService");
            IBizService bizService = new BizService();
            _articoloService = bizService.CreateBiz<IArticoloServiceContract>(domain, serviceType);

            if (_articoloService == null)
            {
                var error = string.Format(@"'BizService' failed to create a 'IArticoloServiceContract' instance using assemblyName '{0}' and fullClassName '{1}'",
                    domain, serviceType);

                if (Logger.IsFatalEnabled()) { Logger.Fatal(error); }
                throw new InvalidOperationException(error);
            }

            var parts = new List<MultiTextPart>();
            // Parts follow the order of ConfigurazioniArticolo, and the index later passed to
            // GetDefaultValue refers to that order.
            foreach (var config in ConfigurazioniArticolo)
            {
                var part = new MultiTextArticolo(config);
                parts.Add(part);
            }
            Parts = parts;
        }

        internal override void OnFocusPart(int index)
        {
            // The base handler runs before the range check, so it also receives an out-of-range
            // index before the exception.
            base.OnFocusPart(index);

            if (index < 0 || index >= Parts.Count)
                throw new ArgumentOutOfRangeException(@"index");

            // Recorded before the early returns, so later runtime-value requests target this part
            // even when no default is applied.
            _lastFocusedIndex = index;

            // caso proviene da lookup
            if (!String.IsNullOrEmpty(((MultiTextArticolo) Parts[index]).Value))
                return;

            // se insert mode ha senso calcolare default value
            if (IsInInsert == false)
                return;

            // All parts are passed as their configuration contracts together with the focused
            // index; an empty result leaves the part unchanged.
            var defaultValue = _articoloService.GetDefaultValue(Parts.Cast<IConfigArticoloContract>(), index);
            if (String.IsNullOrEmpty(defaultValue))
                return;

            UpdatePart(index, defaultValue);
        }

        protected override IDictionary<string, object> OnCurrentPartValueSet(int index)
        {
            // Adds to the base dictionary: 'valid' for every in-range index, plus a message and
            // 'block' set to false when the service rejects the part value.
            var dict = base.OnCurrentPartValueSet(index);

            // An index at or past the end returns the base dictionary untouched, so only a
            // negative index reaches the exception below.
            if (index >= Parts.Count)
                return dict;

            if (index < 0 || index >= Parts.Count)
                throw new ArgumentOutOfRangeException(@"index");

            var part = (IConfigArticoloContract) Parts[index];
            var isValid = _articoloService.ValidateArticoloPart(part.Value, part);

            dict[@"valid"] = isValid;
            if (isValid == false)
            {
                dict[@"message"] = @"Valore inserito non presente in archivio o non valido";
                dict[@"block"] = false;
            }

            return dict;
        }

        /// <summary>
        /// arr is changed in place: its last slot is replaced by the live value of the last part
        /// when the two differ ignoring case, and the control is marked dirty. For example, "ab"
        /// against "AB" is kept, while "ab" against "ac" is overwritten. When every slot is then
        /// null or empty, an empty string is returned instead of the base composition.
        /// </summary>
        internal override string ComputeValueFromParts(string[] arr)
        {
            // Needs at least one part and an arr at least as long as Parts.
            var last = Parts.Count() - 1;
            var curVal = Parts[last].Value;

            if (!String.Equals(arr[last], curVal, StringComparison.InvariantCultureIgnoreCase))
            {
                arr[last] = curVal;
                SetDirty();
            }

            if (arr.All(x => String.IsNullOrEmpty(x)))
            {
                return String.Empty;
            }

            return base.ComputeValueFromParts(arr);
        }

        internal void InvalidateCounters()
        {
            // Only parts with Trattamento Contatore are reset; ContatoreAutomatico parts keep
            // their flag.
            Parts
                .Cast<MultiTextArticolo>()
                .Where(m => m.Trattamento == TrattamentoConfigurazione.Contatore)
                .ToList()
                .ForEach(p => p.Evaluated = false);
        }

        public void StartCliForLookup()
        {
            if (_artCliForLk == null)
            {
                if (Logger.IsWarnEnabled()) { Logger.Warn(@"ArtCliFor Lookup not linked! Command ignored."); }
                return;
            }

            _artCliForLk.Exec();
        }

        private void AdjustLookupLayout(TMSArticoloLookup lookup)
        {
            var posY = LayoutInfo.Pos.Y;
            var lookupPosY = lookup.LayoutInfo.Pos.Y;
            // Vertical positions must be strictly within 5 units of each other; a control at Y=100
            // and a lookup at Y=103 match, while Y=105 does not.
            if (lookupPosY - 5d < posY && posY < lookupPosY + 5d)
            {
                var width = LayoutInfo.Size.Width;
                var posX = LayoutInfo.Pos.X;
                var lookupLayout = (ILayoutInfoSet)lookup.LayoutInfo;
                // For a control at X=10 with width 200, the lookup moves to X=215 and keeps its
                // own Y.
                var newX = posX + width + 5d;
                lookupLayout.Pos = new Point(newX, lookup.LayoutInfo.Pos.Y);
            }
        }

        #endregion

        #region overrides

        /// <summary>
        /// Detaches every subscriber of both runtime-value events and removes the
        /// ModalitaAperturaConfComm binding after the base cleanup.
        /// </summary>
        protected override void DisposeManagedResources()
        {
            base.DisposeManagedResources();
            UIHelper.ClearEventHandlers(ref _getHandler);
            UIHelper.ClearEventHandlers(ref _setHandler);
            BindingOperations.ClearBinding(this, ModalitaAperturaConfCommProperty);
        }

        protected override void OnValueChanged()
        {
            base.OnValueChanged();
            // Every value change is published as ArticoloIsChanged = true through the set event.
            ArticoloIsChanged = true;
        }

        protected override void TrySetValue(DependencyProperty dp, object value, bool avoidEqualityCheck = false)
        {
            base.TrySetValue(dp, value, avoidEqualityCheck);

            // Only a Value assignment consumes TmpCodiceVariante. It is written to CodiceVariante,
            // which raises a set request, and then cleared, so it applies to one assignment only.
            if (dp != BaseValueControl.ValueProperty)
                return;

            if (string.IsNullOrWhiteSpace(TmpCodiceVariante))
                return;

            CodiceVariante = TmpCodiceVariante;
            TmpCodiceVariante = null;
        }

        #endregion

        #region ICanSubscribeGetRuntimeValueRequest Members

        /// <summary>
        /// Routes the handler's get requests to this control. For an article lookup, it also
        /// subscribes the sub-code lookup and then the client/supplier lookup from its context
        /// menu. If there is no sub-code item, the client/supplier item is not searched.
        /// SingleOrDefault throws if the menu holds more than one item of a type.
        /// </summary>
        void ICanSubscribeGetRuntimeValueRequest.Subscribe(ICanHandleGetRuntimeValueRequest handler)
        {
            if (handler == null)
                throw new ArgumentNullException("handler");

            handler.GetRuntimeValueRequest += OnGetRuntimeValueRequest;

            var lk = handler as TMSArticoloLookup;
            if (lk == null)
                return;

            var sottocodiciLk = lk.ContextMenu.MenuItems.OfType<TMSArticoloSottocodiciLookup>().SingleOrDefault();
            if (sottocodiciLk == null)
                return;

            (this as ICanSubscribeGetRuntimeValueRequest).Subscribe(sottocodiciLk);

            // Both Subscribe methods assign this field, so whichever runs last with an article
            // lookup decides its value.
            _artCliForLk = lk.ContextMenu.MenuItems.OfType<TMSArtCliForLookup>().SingleOrDefault();
            if (_artCliForLk == null)
                return;

            (this as ICanSubscribeGetRuntimeValueRequest).Subscribe(_artCliForLk);
        }

        /// <summary>
        /// Answers a read request by identifier. Unknown identifiers set Cancel, and part-level
        /// cases with no focused part leave Result unset without cancelling.
        /// </summary>
        private void OnGetRuntimeValueRequest(object sender, GetRuntimeValueEventArgs args)
        {
            if (args == null)
                throw new ArgumentNullException("args");
            if (string.IsNullOrEmpty(args.Identifier))
                throw new ArgumentException("Identifier null", "args");

            var identifier = args.Identifier;
            switch (identifier)
            {
                case Identifiers.CodiceArticolo:
                    var val = Value;
                    args.Result = val;
                    break;

                case Identifiers.IsArticoloValid:
                    args.Result = Valid;
                    break;

                case Identifiers.IsTrattamentoCodDesVoci:
                    args.Result = IsTrattamentoCodDesVoci();
                    break;

                case Identifiers.CurrentPartsValue:
                    // Concatenation starts from null, so no parts yields null and null part values
                    // add nothing; parts "AB", null, "01" give "AB01".
                    string curPartsVal = null;
                    foreach (MultiTextArticolo part in Parts)
                    {
                        curPartsVal += part.Value;
                    }
                    args.Result = curPartsVal;
                    break;

                case Identifiers.CurrentPartValue:
                    if (_lastFocusedIndex < 0)
                        break;

                    // The cast assumes every part is a MultiTextArticolo, as InitParts creates
                    // them.
                    var artPart1 = Parts[_lastFocusedIndex] as MultiTextArticolo;
                    args.Result = artPart1.Value;
                    break;

                case Identifiers.ProgressivoValue:
                    if (_lastFocusedIndex < 0)
                        break;

                    var artPart2 = Parts[_lastFocusedIndex] as MultiTextArticolo;
                    args.Result = artPart2.Progressivo;
                    break;

                case Identifiers.IsDescrizioneArticoloRevocata:
                    args.Result = IsDescrizioneArticoloRevocata();
                    break;

                case Identifiers.CercaSoloInMG66ID:
                    args.Result = CercaSoloInMG66;
                    break;

                case Identifiers.ModalitaAperturaConfCommID:
                    args.Result = ModalitaAperturaConfComm;
                    break;

                case Identifiers.CodCliFor:
                    args.Result = CodCliFor;
                    break;

                case Identifiers.TipoCF:
                    args.Result = TipoCF;
                    break;

                case Identifiers.CodiceVariante:
                    args.Result = CodiceVariante;
                    break;

                case Identifiers.ArrConfCommAttualeID:
                    args.Result = ArrConfCommAttuale;
                    break;

                case Identifiers.NomeClasseChiamanteID:
                    args.Result = NomeClasseChiamante;
                    break;

                case Identifiers.IsInInsert:
                    args.Result = IsInInsert;
                    break;

                default:
                    args.Cancel = true;
                    break;
            }
        }

        #endregion

        #region ICanSubscribeSetRuntimeValueRequest Members

        void ICanSubscribeSetRuntimeValueRequest.Subscribe(ICanHandleSetRuntimeValueRequest handler)
        {
            if (handler == null)
                throw new ArgumentNullException("handler");

            // Only the set subscription repositions an article lookup next to this control.
            handler.SetRuntimeValueRequest += OnSetRuntimeValueRequest;

            var lk = handler as TMSArticoloLookup;
            if (lk == null)
                return;

            AdjustLookupLayout(lk);

            var sottocodiciLk = lk.ContextMenu.MenuItems.OfType<TMSArticoloSottocodiciLookup>().SingleOrDefault();
            if (sottocodiciLk == null)
                return;

            (this as ICanSubscribeSetRuntimeValueRequest).Subscribe(sottocodiciLk);

            _artCliForLk = lk.ContextMenu.MenuItems.OfType<TMSArtCliForLookup>().SingleOrDefault();
            if (_artCliForLk == null)
                return;

            (this as ICanSubscribeSetRuntimeValueRequest).Subscribe(_artCliForLk);
        }

        /// <summary>
        /// Applies a write request by identifier; unknown identifiers set Cancel.
        /// </summary>
        private void OnSetRuntimeValueRequest(object sender, SetRuntimeValueEventArgs args)
        {
            if (args == null)
                throw new ArgumentNullException("args");
            if (string.IsNullOrEmpty(args.Identifier))
                throw new ArgumentException("Identifier null", "args");

            var identifier = args.Identifier;
            switch (identifier)
            {
                case Identifiers.CodiceArticolo:
                    // Any dirty state is cleared, with a warning, before the incoming code is
                    // assigned.
                    if (IsDirty())
                    {
                        ClearDirty();
                        if (Logger.IsWarnEnabled()) { Logger.Warn(@"Forced ClearDirty() before set Value!"); }
                    }
                    Value = args.Value;
                    break;

                case Identifiers.CurrentPartValue:
                    // Writes into the last focused part. If that part is the last enabled one, the
                    // whole value is recomputed and assigned at once; otherwise focus is sent
                    // again through a controller from Host.
                    UpdatePart(_lastFocusedIndex, args.Value as string);

                    // Defaults to 0, so with no enabled part the first part counts as last. Four
                    // parts with only part 3 disabled give 2.
                    var lastEnabledIndex = 0;
                    for (var i = Parts.Count - 1; i >= 0; i--)
                    {
                        if (Parts[i].Enabled)
                        {
                            lastEnabledIndex = i;
                            break;
                        }
                    }

                    if (_lastFocusedIndex == lastEnabledIndex)
                    {
                        var values = Parts.Select(o => o.Value).ToArray();
                        var computed = ComputeValueFromParts(values);
                        if (Logger.IsDebugEnabled()) { Logger.Debug(@"forced ComputedValueFromParts='{0}'", computed); }
                        Value = computed;
                        break;
                    }

                    // Host must implement IControllerFactory, and the controller must implement
                    // IMultiTextController and IBaseController, or the casts throw.
                    var controller = (IMultiTextController)((IControllerFactory)Host).CreateController(this);
                    ((IBaseController)controller).SendSetFocus();
                    break;

                case Identifiers.CercaSoloInMG66ID:
                    if (args.Value == null)
                        break;

                    bool cercaSoloInMg66;
                    // A failed parse yields false, so any text other than true (ignoring case),
                    // for example "yes", clears the flag.
                    bool.TryParse(args.Value.ToString(), out cercaSoloInMg66);
                    CercaSoloInMG66 = cercaSoloInMg66;
                    break;

                case Identifiers.ModalitaAperturaConfCommID:
                    if (args.Value == null)
                        break;

                    // The value must be a string naming a member of the enum; any other type fails
                    // the cast, and an unknown name makes Enum.Parse throw.
                    ModalitaAperturaConfComm = (EnumModalitaAperturaConfComm)Enum.Parse(typeof(EnumModalitaAperturaConfComm), (string)args.Value);
                    break;

                case Identifiers.CodCliFor:
                    // Null maps to 0. Any other value must be a boxed int, because unboxing
                    // another numeric type throws.
                    CodCliFor = args.Value != null ? (int)args.Value : 0;
                    break;

                case Identifiers.TipoCF:
                    TipoCF = args.Value != null ? (int)args.Value : 0;
                    break;

                case Identifiers.CodiceVariante:
                    // A non-string value makes the cast throw; null is accepted.
                    CodiceVariante = (string)args.Value;
                    break;

                case Identifiers.TmpCodiceVariante:
                    TmpCodiceVariante = (string)args.Value;
                    break;

                case Identifiers.ArrConfCommAttualeID:
                    ArrConfCommAttuale = args.Value;
                    break;

                case Identifiers.NomeClasseChiamanteID:
                    NomeClasseChiamante = (string)args.Value;
                    break;

                default:
                    args.Cancel = true;
                    break;
            }
        }

        #endregion

        #region ICanHandleSetRuntimeValueRequest Members

        event EventHandler<SetRuntimeValueEventArgs> ICanHandleSetRuntimeValueRequest.SetRuntimeValueRequest
        {
            // Null handlers are ignored on add and on remove.
            add
            {
                if (value != null)
                    _setHandler += value;
            }
            remove
            {
                if (value != null)
                    _setHandler -= value;
            }
        }

        /// <summary>
        /// Raises the set event and throws ArgumentException if a subscriber sets Cancel. With no
        /// subscribers, the value is dropped without error.
        /// </summary>
        public void SetRuntimeValue(string identifier, object value)
        {
            if (string.IsNullOrEmpty(identifier))
                throw new ArgumentNullException("identifier");

            SetRuntimeValueEventArgs args;
            if (_setHandler != null)
            {
                args = new SetRuntimeValueEventArgs(identifier);
                args.Value = value;
                _setHandler(this, args);
                if (Logger.IsDebugEnabled()) { Logger.Debug(@"SetRuntimeValueEventHandler valid: 'SetRuntimeValueEventArgs' called"); }
            }
            else
            {
                args = SetRuntimeValueEventArgs.Empty;
                if (Logger.IsDebugEnabled()) { Logger.Debug(@"SetRuntimeValueEventHandler null: using 'SetRuntimeValueEventArgs.Empty'"); }
            }

            // Returning when _setHandler is null also ignores whatever Cancel the shared Empty
            // instance carries.
            if (!args.Cancel || _setHandler == null)
                return;

            var error = string.Format(@"SetRuntimeValueEventArgs returned 'Cancel' for identifier '{0}'", identifier);
            if (Logger.IsErrorEnabled()) { Logger.Error(error); }
            throw new ArgumentException(error);
        }

        #endregion

        #region ICanHandleGetRuntimeValueRequest Members

        event EventHandler<GetRuntimeValueEventArgs> ICanHandleGetRuntimeValueRequest.GetRuntimeValueRequest
        {
            add
            {
                if (value != null)
                    _getHandler += value;
            }
            remove
            {
                if (value != null)
                    _getHandler -= value;
            }
        }

        /// <summary>
        /// Raises the get event and casts Result to TResult; with no subscribers it returns
        /// default(TResult), which is null for string. A cancelled request throws
        /// ArgumentException, and the cast throws when Result has another type, such as a boxed int
        /// read as long.
        /// </summary>
        public TResult GetRuntimeValue<TResult>(string identifier)
        {
            if (string.IsNullOrEmpty(identifier))
                throw new ArgumentNullException("identifier");

            GetRuntimeValueEventArgs args;
            if (_getHandler != null)
            {
                args = new GetRuntimeValueEventArgs(identifier);
                _getHandler(this, args);
                if (Logger.IsDebugEnabled()) { Logger.Debug(@"GetRuntimeValueEventHandler valid: 'GetRuntimeValueEventArgs' called"); }
            }
            else
            {
                args = new GetRuntimeValueEventArgs(identifier) { Cancel = false, Result = default(TResult) };
                if (Logger.IsDebugEnabled()) { Logger.Debug(@"GetRuntimeValueEventHandler null"); }
            }

            if (!args.Cancel)
                return (TResult)args.Result;

            var error = string.Format(@"GetRuntimeValueEventArgs returned 'Cancel' for identifier '{0}'", identifier);
            // Cannot be reached, because the args built when there are no subscribers have Cancel
            // set to false.
            if (_getHandler == null)
                throw new Exception(@"should never happen!");

            if (Logger.IsErrorEnabled()) { Logger.Error(error); }
            throw new ArgumentException(error);
        }

        #endregion

        #region internal read-only properties helpers

        // se ritorna true permette l'apertura di lookup che cercano anche i codici revocati
        internal bool IsDescrizioneArticoloRevocata()
        {
            // The service is queried on every call; nothing is cached.
            return _articoloService.HavePermissionDescrizioneArticolo();
        }

        internal bool IsTrattamentoCodDesVoci()
        {
            // Returns false with no parts or before any focus; otherwise returns true only when
            // the last focused part's Trattamento is Voce.
            if (Parts == null || Parts.Count == 0 || _lastFocusedIndex < 0)
                return false;

            return (Parts[_lastFocusedIndex] as MultiTextArticolo).Trattamento == TrattamentoConfigurazione.Voce;
        }

        /// <summary>
        /// Keys shared by the get and set dispatchers. Switch matching on these strings is exact
        /// and case-sensitive, and a key that matches no case is cancelled.
        /// </summary>
        internal static class Identifiers
        {
            internal const string IsTrattamentoCodDesVoci = @"IsTrattamentoCodDesVoci";
            internal const string CurrentPartsValue = @"CurrentPartsValue";
            internal const string CurrentPartValue = @"CurrentPartValue";
            internal const string ProgressivoValue = @"ProgressivoValue";
            internal const string CodiceArticolo = @"CodiceArticolo";
            internal const string IsArticoloValid = @"IsArticoloValid";
            internal const string IsDescrizioneArticoloRevocata = @"IsDescrizioneArticoloRevocata";
            internal const string TipoCF = @"TipoCF";
            internal const string CercaSoloInMG66ID = @"CercaSoloInMg66ID";
            internal const string CodCliFor = @"CodCliFor";
            internal const string CodiceVariante = @"CodiceVariante";
            internal const string TmpCodiceVariante = @"TmpCodiceVariante";
            internal const string ModalitaAperturaConfCommID = @"ModalitaAperturaConfCommID";
            internal const string ArrConfCommAttualeID = @"ArrConfCommAttualeID";
            internal const string NomeClasseChiamanteID = @"NomeClasseChiamanteID";
            internal const string IsInInsert = @"IsInInsert";
        }

        #endregion
    }
}
