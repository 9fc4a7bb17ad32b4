/*
 * Edits a ledger account code as a row of numeric parts laid out from the session's account-plan
 * group mask, with the first part holding the mastro. Init loads the group and an account business
 * object, builds the parts, then takes the customer and supplier mastro codes from the group's
 * account proposals. Whenever the value or the first part changes, ReEvaluatePartsStatus checks
 * the mastro against the repository and, if it equals the customer or supplier code, folds the
 * later parts into the second one. Other components read its state and set its value by identifier
 * through runtime value requests.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Data;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Implementing IDefContoProvider and IHasFilterInfo lets it be handed to DefContoConverter,
    /// whose constructor casts the provider to IHasFilterInfo.
    /// </summary>
    public class TMSDefConto : BaseMultiTextControl, ICanSubscribeGetRuntimeValueRequest, ICanSubscribeSetRuntimeValueRequest, IDefContoProvider, IHasFilterInfo
    {
        #region Static

        /// <summary>
        /// Backs MastroDaSuggerire; its binding is cleared in DisposeManagedResources.
        /// </summary>
        public static readonly DependencyProperty MastroDaSuggerireProperty =
            DependencyProperty.Register(
                "MastroDaSuggerire",
                typeof(string),
                typeof(TMSDefConto),
                new PropertyMetadata());

        #endregion Static

        #region Properties

        /// <summary>
        /// Set once in Init from the single customer proposal's Conto, cut to the first part's
        /// width; CodiceMastroFornitore comes likewise from the supplier proposal.
        /// </summary>
        public string CodiceMastroCliente { get; private set; }

        public string CodiceMastroFornitore { get; private set; }
        #endregion
        #region Init

        #region Identifiers

        /// <summary>
        /// Keys for runtime value requests: the get handler answers all of them, the set handler
        /// only ContoValue.
        /// </summary>
        internal static class Identifiers
        {
            internal const string IsMastro = "IsMastro";
            internal const string IsMastroCliente = "IsMastroCliente";
            internal const string CodiceMastroCliente = "CodiceMastroCliente";
            internal const string IsMastroFornitore = "IsMastroFornitore";
            internal const string CodiceMastroFornitore = "CodiceMastroFornitore";
            internal const string CurrentPartsLookupValue = "CurrentPartsLookupValue";
            internal const string EmptyCharValue = "EmptyCharValue";
            internal const string ContoValue = "ContoValue";
            internal const string GestisciCliFor = "GestisciCliFor";
        }

        #endregion

        /// <summary>
        /// The business object and the group are loaded before base.Init, because base.Init calls
        /// InitParts, which reads _gruppo. A business object that can't be created is logged and
        /// throws InvalidOperationException.
        /// </summary>
        protected internal override void Init(IComponentHost host)
        {
            var bizService = new Common.Services.BizService();            
            _biz = bizService.CreateBiz("ContoPdcCGBiz") as SolraDex.AlyCE.Shared.Contracts.Biz.IContoPDCBizContract;

            if (_biz == null)
            {
                var message =
                    "'BizService' failed to create a 'IContoPDCBizContract' instance using bizName 'ContoPdcCGBiz'";
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(message);
                }
                throw new InvalidOperationException(message);
            }

            var sessionDataProvider = FrameworkServices.SessionData;
            _gruppo = sessionDataProvider.GruppoPianoDeiConti;

            base.Init(host);

            // The mastro codes below are sized from Parts[0], so at least one part must exist.
            if (Parts == null || Parts.Count == 0)           
            {
                Logger.Error("Parts not initialized");
                throw new ArgumentException("Parts not initialized");
            }

            // Proposals with no Conto are ignored. Single throws unless exactly one remaining
            // proposal is flagged as customer and exactly one as supplier; with a first part of 2
            // chars, a customer Conto "4000000000" gives code "40".
            var proposteConti = (from proposta in _gruppo.ProposteConti
                                 where !string.IsNullOrEmpty(proposta.Conto)
                                 select proposta).ToList();

            var size = Parts[0].Mask.NumChars;
            CodiceMastroCliente = proposteConti.Single(proposta => proposta.IsMastroCliente).Conto.Substring(0, size);
            CodiceMastroFornitore = proposteConti.Single(proposta => proposta.IsMastroFornitore).Conto.Substring(0, size);
        }
        #endregion

        protected override void InitParts()
        {
            // Numlivelli must be positive and equal to the number of '/'-separated mask segments,
            // or the method logs and throws ArgumentException.
            int nd = Convert.ToInt32(_gruppo.Numlivelli);
            if (nd <= 0)
            {
                var message = string.Format("NumLevels <= 0 for group: '{0}'", _gruppo.Gruppo);
                Logger.Error(message);
                throw new ArgumentException(message);
            }

            string mask = _gruppo.Maskedit;
            if (string.IsNullOrEmpty(mask))
            {
                var message = string.Format("Maskedit not defined for group: '{0}'", _gruppo.Gruppo);
                Logger.Error(message);
                throw new ArgumentException(message);
            }

            // RemoveEmptyEntries keeps empty segments, from doubled or trailing slashes, out of
            // the count.
            string[] arr = mask.Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries).Select(i => i.Trim()).ToArray();
            if (arr.Length != nd)
            {
                var message = string.Format("Maskedit not valid: NumLevels='{0}', Maskedit='{1}', GroupCode='{2}'", nd, mask, _gruppo.Gruppo);
                Logger.Error(message);
                throw new ArgumentException(message);
            }

            Parts = new List<MultiTextPart>();
            int enabled = 0;
            foreach (string part in arr)
            {
                // Everything up to the last '0' in a segment becomes a fixed zero part, and the
                // rest becomes an editable right-aligned numeric part: segment "00xxx" gives a
                // zero part of 2 and a numeric part of 3, and a segment without '0' gives only the
                // numeric part.
                int lastIndex = part.LastIndexOf('0') + 1;
                if (lastIndex > 0)
                {
                    AddZeroPart(lastIndex);
                }

                int diff = part.Length - lastIndex;
                var mtp = new MultiTextPart(MultiTextType.Numeric, diff)
                {
                    Alignment = MultiTextAlignmentType.Right,
                    Enabled = enabled++ == 0,
                };
                Parts.Add(mtp);
            }
        }

        private void AddZeroPart(int size)
        {
            MultiTextPart zeros = MultiTextPart.Zeros(size);
            zeros.Alignment = MultiTextAlignmentType.Right;
            // Fill pads the empty value, so a zero part of size 3 holds "000".
            zeros.Fill('0');
            Parts.Add(zeros);
        }

        internal override bool BeforeComputeValueFromParts(string[] arr)
        {
            if (arr == null) throw new ArgumentNullException("arr");

            if (arr.Length != Parts.Count)
                throw new ArgumentException(string.Format("expected {0} but was {1}", Parts.Count, arr.Length), "arr");

            // Verifica che il mastro sia riempito correttamente per comporre la chiave
            int index = GetFirstValidPartIndex();
            // The key is built only when the first enabled part has input; returning false makes
            // ComputeValueFromParts yield an empty string.
            if (string.IsNullOrEmpty(arr[index])) return false;

            return true;
        }

        internal bool IsMastro()
        {
            return IsMastroCliente() || IsMastroFornitore();
        }

        /// <summary>
        /// Compares the first part's value with the customer code, ignoring case under the current
        /// culture; IsMastroFornitore does the same with the supplier code.
        /// </summary>
        internal bool IsMastroCliente()
        {
            if (Parts == null || Parts.Count == 0) return false;

            string mastro = Parts.First().Value;
            return string.Equals(CodiceMastroCliente, mastro, StringComparison.CurrentCultureIgnoreCase);
        }

        /// <summary>
        /// Mastro suggerito all'utente; deve corrispondere a uno tra mastro cliente e mastro fornitore.
        /// </summary>
        public string MastroDaSuggerire
        {
            get { return (string) GetValue(MastroDaSuggerireProperty); }
            set { TrySetValue(MastroDaSuggerireProperty, value); }
        }

        internal override void OnFocusPart(int index)
        {
            base.OnFocusPart(index);

            // se non è specificato il mastro di destinazione
            if (index != 0 || string.IsNullOrEmpty(MastroDaSuggerire))
                return;

            // il mastro specificato DEVE corrispondere a uno tra mastro cliente e mastro fornitore
            if
            (
                !MastroDaSuggerire.Equals(CodiceMastroCliente, StringComparison.InvariantCultureIgnoreCase) &&
                !MastroDaSuggerire.Equals(CodiceMastroFornitore, StringComparison.InvariantCultureIgnoreCase)
            )
            {
                if (Logger.IsWarnEnabled())
                {
                    string msg =
                        string.Format(
                            "Specified an incorrect Mastro ({0}); cannot initialize the Mastro part!",
                            MastroDaSuggerire);
                    Logger.Warn(msg);
                }
                return;
            }

            // se c'è già un valore nel mastro, non lo metto
            if (!string.IsNullOrEmpty(Parts[0].Value)) return;


            // Going through UpdatePart makes the suggestion act like typed input: the value is
            // padded, the parts are re-evaluated, later parts are cleared and the result is sent
            // to the client.
            UpdatePart(0, MastroDaSuggerire);
        }

        /// <summary>
        /// Passed to _biz.Read here and by DefContoConverter.Decode, and returned for the
        /// GestisciCliFor runtime request.
        /// </summary>
        public bool GestisciCliFor { get; set; }

        /// <summary>
        /// Session account-plan group: its mask and level count shape the parts, and its proposals
        /// give the mastro codes.
        /// </summary>
        private SolraDex.AlyCE.Shared.Contracts.DomainModel.IGruppoPDCContract _gruppo;

        private SolraDex.AlyCE.Shared.Contracts.Biz.IContoPDCBizContract _biz;

        internal bool IsMastroFornitore()
        {
            if (Parts == null || Parts.Count == 0) return false;

            string mastro = Parts.First().Value;
            return string.Equals(CodiceMastroFornitore, mastro, StringComparison.CurrentCultureIgnoreCase);
        }

        protected override void OnValueChanged()
        {
            base.OnValueChanged();
            // After the base splits Value into the parts, the mastro rules are applied again, so a
            // value set from outside gets the same layout as typed input.
            ReEvaluatePartsStatus();
        }

        protected override IDictionary<string, object> OnCurrentPartValueSet(int index)
        {
            IDictionary<string, object> props = base.OnCurrentPartValueSet(index);

            MultiTextPart currentPart = Parts[index];

            // The edited part is padded first and, for part 0, the layout is re-evaluated, before
            // deciding whether the following parts get cleared.
            CompleteCurrentPartValue(currentPart);
            if (index == 0)
            {
                ReEvaluatePartsStatus();
            }

            // se il valore corrente non è null deve essere storabile
            // se il valore precedente è null e il valore settato corrisponde al default non devo spingere
            // eccezione in caso di riutilizzo di .NET che non svuota la property previousvalue
            if (!string.IsNullOrEmpty(currentPart.Value) &&
                string.Equals(currentPart.Value, currentPart.PreviousValue, StringComparison.InvariantCultureIgnoreCase))
            {
                return props;
            }

            // devo settare a vuoto le property di tutte le parti sequenti
            for (int i = index + 1; i < Parts.Count; i++)
            {
                MultiTextPart part = Parts[i];

                // Read-only parts, such as zero blocks, keep their values.
                if (part.Readonly) continue;

                part.Value = string.Empty;

                if (index != 0) continue;
                // Only an edit of the mastro changes Enabled on the later parts, following the
                // IsValid that ReEvaluatePartsStatus has just set.
                part.Enabled = currentPart.IsValid;
            }

            return props;
        }

        /// <summary>
        /// Pads the first part to 10 characters with its fill character and asks the repository for
        /// that account in the current group: mastro "41" of width 2 becomes "4100000000". A
        /// non-null result means the mastro exists.
        /// </summary>
        private bool EsisteMastro()
        {
            MultiTextPart m = Parts[0];
            string key = m.Value;

            key += string.Join(string.Empty, Enumerable.Repeat(m.EmptyCharValue, 10 - m.Mask.NumChars));

            return _biz.Read(_gruppo.Gruppo, key, GestisciCliFor, CodiceMastroCliente, CodiceMastroFornitore) != null;
        }

        internal override void AfterComputeValue(ref string newValue)
        {
            // The key itself is never rewritten here; SetDirty is called only when the new key
            // equals the current Value.
            var oldValue = (string)Value;
            // Se, nonostante l'assenza di valori non vuoti, i pezzi coincidono
            // significa che il conto equivalente esiste: forzo la validazione.
            if (!string.Equals(newValue, oldValue)) return;

            if (Logger.IsWarnEnabled())
            {
                Logger.Warn("SetDirty: detected an empty part AND newval == oldval");
            }
            SetDirty();
        }

        /// <summary>
        /// Input in any part is discarded while the first enabled part is empty; otherwise it is
        /// padded to the part's width, so "7" in a right-aligned numeric part of 4 becomes "0007".
        /// </summary>
        private void CompleteCurrentPartValue(MultiTextPart part)
        {
            // Completo il valore se ho qualcosa da completare
            if (string.IsNullOrEmpty(part.Value))
            {
                return;
            }

            // Se il mastro è vuoto il valore corrente non è valido
            int index = GetFirstValidPartIndex();
            if (string.IsNullOrEmpty(Parts[index].Value))
            {
                if (Logger.IsInfoEnabled())
                {
                    Logger.Info("first part empty: value from part '{0}' invalidated", Parts.IndexOf(part));
                }
                part.Value = string.Empty;
                return;
            }

            var completedValue = MultiTextPart.FillPart(part, part.EmptyCharValue);
            part.Value = completedValue;
        }

        /// <summary>
        /// Needs at least two parts and works in two modes. If the first part matches a customer or
        /// supplier code, the second part is the editable account number, enabled only if the
        /// mastro exists, with width 10 minus the code length (8 for code "41"), and every later
        /// part is folded into it and shrunk to zero width. Otherwise the second part is read-only,
        /// zero-padded and at its default width, and later parts are editable at their default
        /// widths once the mastro exists.
        /// </summary>
        private void ReEvaluatePartsStatus()
        {
            // Controllo se il valore digitato corrisponde a un mastro registrato
            bool isMastro = IsMastro();

            // Se il valore digitato nel mastro non esiste sui miei mastri
            // non è detto che sia sbagliato, potrebbe essere un cliente caricato in soggetti
            MultiTextPart mastro = Parts[0];
            mastro.IsValid = EsisteMastro();

            MultiTextPart number = Parts[1];

            // il numero è readonly e disabilitato se sto usando un mastro
            number.Readonly = !isMastro;
            number.Enabled = isMastro && mastro.IsValid;
            number.Validate = isMastro;

            // The supplier length is taken whenever the customer code doesn't match; it only
            // counts when isMastro is true, since otherwise the default width is restored.
            int mastroSize = IsMastroCliente() ? CodiceMastroCliente.Length : CodiceMastroFornitore.Length;
            number.Mask.NumChars = isMastro ? 10 - mastroSize : number.Mask.DefaultNumChars;
            number.FillPlaceHolder();

            // compilo numero che viene definito come completabile (riempibile) dal mastro definito in TEAMTASK-102
            if (number.Readonly)
            {
                // A read-only number is padded with '0', the fill character of numeric parts, to
                // its full width.
                number.Fill(number.EmptyCharValue);
            }

            for (int i = 2; i < Parts.Count; i++)
            {
                MultiTextPart part = Parts[i];

                part.Readonly = isMastro;
                part.Enabled = !isMastro && mastro.IsValid;
                part.Validate = !isMastro;

                if (isMastro)
                {
                    // Later part values are appended to the number before being emptied, so their
                    // digits move into the second part.
                    number.Value += part.Value;
                    part.Value = string.Empty;
                    part.Mask.NumChars = 0;
                    
                }
                else
                {
                    int defSize = part.Mask.DefaultNumChars;
                    part.Mask.NumChars = defSize;
                }

                number.FillPlaceHolder();
            }
        }

        void ICanSubscribeGetRuntimeValueRequest.Subscribe(ICanHandleGetRuntimeValueRequest handler)
        {
            // A null handler throws; otherwise OnGetRuntimeValueRequest answers the handler's
            // requests.
            if (handler == null)
            {
                throw new ArgumentNullException("handler");
            }

            handler.GetRuntimeValueRequest += OnGetRuntimeValueRequest;
        }

        private void OnGetRuntimeValueRequest(object sender, GetRuntimeValueEventArgs args)
        {
            if (args == null)
            {
                throw new ArgumentNullException("args");
            }

            // Identifier must be non-empty; unknown identifiers set Cancel instead of a Result.
            if (string.IsNullOrEmpty(args.Identifier))
            {
                throw new ArgumentException("Identifier null", "args");
            }

            switch (args.Identifier)
            {
                case Identifiers.IsMastro:
                    {
                        args.Result = IsMastro();
                        break;
                    }
                case Identifiers.IsMastroCliente:
                    {
                        args.Result = IsMastro() && IsMastroCliente();
                        break;
                    }
                case Identifiers.CodiceMastroCliente:
                    {
                        args.Result = CodiceMastroCliente;
                        break;
                    }
                case Identifiers.IsMastroFornitore:
                    {
                        args.Result = IsMastro() && IsMastroFornitore();
                        break;
                    }
                case Identifiers.CodiceMastroFornitore:
                    {
                        args.Result = CodiceMastroFornitore;
                        break;
                    }
                case Identifiers.CurrentPartsLookupValue:
                    {
                        // Yields null while the mastro doesn't exist. Otherwise it joins every
                        // part except the last, stopping at the first editable part that still
                        // equals its placeholder or is not full width, while read-only parts are
                        // appended as they are; full parts "41" and "000123" followed by a last
                        // part give "41000123".
                        var mastro = Parts[0];
                        if (!mastro.IsValid)
                        {
                            args.Result = null;
                            break;
                        }

                        var sb = new StringBuilder();
                        var last = Parts.Count - 1;
                        for (int index = 0; index < last; index++)
                        {
                            var part = Parts[index];

                            string p = part.Value ?? string.Empty;
                            if (!part.Readonly &&
                                (string.Equals(p, part.Placeholder) || p.Length != part.Mask.NumChars))
                            {
                                break;
                            }

                            sb.Append(p);
                        }
                        args.Result = sb.ToString();
                        break;
                    }
                case Identifiers.EmptyCharValue:
                    {
                        // Always '0', the numeric fill character, whatever the parts' types.
                        args.Result = MultiTextPart.NumericPlaceholderChar;
                        break;
                    }
                case Identifiers.ContoValue:
                    {
                        args.Result = Value;
                        break;
                    }
                case Identifiers.GestisciCliFor:
                    {
                        args.Result = GestisciCliFor;
                        break;
                    }
                default:
                    {
                        args.Cancel = true;
                        break;
                    }
            }
        }

        void ICanSubscribeSetRuntimeValueRequest.Subscribe(ICanHandleSetRuntimeValueRequest handler)
        {
            // A null handler throws; otherwise set requests go to OnSetRuntimeValueRequest.
            if (handler == null)
            {
                throw new ArgumentNullException("handler");
            }

            handler.SetRuntimeValueRequest += OnSetRuntimeValueRequest;
        }

        private void OnSetRuntimeValueRequest(object sender, SetRuntimeValueEventArgs args)
        {
            if (args == null)
            {
                throw new ArgumentNullException("args");
            }

            if (string.IsNullOrEmpty(args.Identifier))
            {
                throw new ArgumentException("Identifier null", "args");
            }

            switch (args.Identifier)
            {
                // Only ContoValue can be written, straight into Value; every other identifier is
                // cancelled.
                case Identifiers.ContoValue:
                    {
                        Value = args.Value;
                        break;
                    }
                default:
                    {
                        args.Cancel = true;
                        break;
                    }
            }
        }

        protected override void DisposeManagedResources()
        {
            // The MastroDaSuggerire binding is cleared before the base disposes the rest.
            BindingOperations.ClearBinding(this, MastroDaSuggerireProperty);
            base.DisposeManagedResources();
        }
    }
}
