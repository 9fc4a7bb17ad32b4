/*
 * Implements a multi-part text control for an article's variant code, with one part per variant
 * configuration, plus two companion types: a part that reads its settings from a shared
 * configuration object, and a lookup that searches variant options for the current article.
 * InitParts creates the article service and builds the parts. Each edited part is checked against
 * its integer and decimal digit counts and then validated by that service, which may also create a
 * missing option. The control trades values with linked components through paired get/set
 * runtime-value events: components passed to its Subscribe methods raise requests that it answers,
 * while its proxy properties raise requests on its own events for whoever attached there. The
 * variant lookup remembered during get subscription is used again in Activate, so subscription
 * must come before activation for that link to be made.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Contracts.Common;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.Logging;
using SolraDex.AlyCE.Shared.Contracts.MetaData;
using SolraDex.AlyCE.Shared.Contracts.QueryDescriptor;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.AlyCE.Shared.Contracts.Workflow;
using SolraDex.AlyCE.UI.Common;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Runtime;
using SolraDex.AlyCE.UI.Common.Services;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Acts both as a source of runtime values for the components it subscribes to and as a
    /// requester through its own get/set events; the Identifiers constants are the keys shared by
    /// both directions.
    /// </summary>
    public class TMSVariante : BaseMultiTextControl, ICanSubscribeGetRuntimeValueRequest, ICanSubscribeSetRuntimeValueRequest, ICanHandleGetRuntimeValueRequest, ICanHandleSetRuntimeValueRequest, IVarianteProvider, IHasFilterInfo
    {
        #region Dependency property

        /// <summary>
        /// Get or set the CodiceDocumento.
        /// </summary>
        public static readonly DependencyProperty CodiceDocumentoProperty =
            DependencyProperty.Register("CodiceDocumento", typeof(string), typeof(TMSVariante), new PropertyMetadata(null));
        
        #endregion        

        /// <summary>Default constructor</summary>
        public TMSVariante()
        {            
        }

        /// <summary>
        /// Fixes the variant type before InitParts runs, because InitParts and the
        /// ArticoloIsChanged request both pass Tipo to the article service.
        /// </summary>
        public TMSVariante(TipoVariante tipoVariante)
            : this()
        {
            // The value can still be replaced later through the Tipo property; the field has no
            // other writer.
            _tipoVariante = tipoVariante;
        }

        /// <summary>Gets or sets the tipo variante</summary>
        public TipoVariante Tipo
        {
            get {
                return _tipoVariante;
            }
            set {
                _tipoVariante = value;
            }
        }
        /// <summary>Initialize MultiTextControl parts</summary>
        protected override void InitParts()
        {
            // Must run before any part validation, since OnCurrentPartValueSet,
            // CreateOpzioneAndUpdatePart and the ArticoloIsChanged request all use the service
            // stored here without checking it for null.
            IBizService bizSrv = new BizService();
            const string ArticoloServiceAssemblyName = "SolraDex.Alyante.Biz.MG_TabelleModulo";
            string articoloServiceClassName = string.Format("{0}.{1}", ArticoloServiceAssemblyName, "ArticoloService");
            _articoloService = bizSrv.CreateBiz<IArticoloServiceContract>(ArticoloServiceAssemblyName, articoloServiceClassName);
            // A missing service is fatal: the message is logged at fatal level when that level is
            // on, and the exception stops the part set from being built.
            if (_articoloService == null)
            {
                string message = string.Format("'BizService' failed to create a 'IVarianteServiceContract' instance using assemblyName '{0}' and fullClassName '{1}'", ArticoloServiceAssemblyName, articoloServiceClassName);
                if (BaseComponent.Logger.IsFatalEnabled())
                {
                    BaseComponent.Logger.Fatal(message);
                }
                throw new InvalidOperationException(message);
            }

            // Parts is rebuilt from scratch, so the part order, and every index used by focus and
            // runtime requests, follows the order of ConfigurazioniVariante.
            Parts = new List<MultiTextPart>();
            foreach (IConfigVarianteContract config in this.ConfigurazioniVariante)
            {
                MultiTextVariante part = new MultiTextVariante(config);
                Parts.Add(part);
            }

            // The cast succeeds because every part added above is a MultiTextVariante, which
            // implements the configuration contract, so the service sets enabling on the part
            // objects themselves.
            IEnumerable<IConfigVarianteContract> enumImp = Parts.Cast<IConfigVarianteContract>();
            // No article or document code exists yet at this point, so both are passed as null;
            // the ArticoloIsChanged request repeats this call with real values.
            _articoloService.ConfiguraAbilitazioni(enumImp, this.Tipo, null, null);
        }

        /// <summary>
        /// property to set CodiceDocumento
        /// </summary>
        public string CodiceDocumento
        {
            get { return (string)GetValue(CodiceDocumentoProperty); }
            // Writes go through TrySetValue rather than SetValue; reads use GetValue directly.
            set { TrySetValue(TMSVariante.CodiceDocumentoProperty, value); }
        }

        /// <summary>
        /// proprietà di accesso 
        /// </summary>
        public List<List<Object>> ArrConfCommAttuale
        {
            get { return _arrConfCommAttuale; }
            set { _arrConfCommAttuale = value; }
        }

        /// <summary>
        /// metodo che restituisce la proprietà che setta il codice documento
        /// </summary>
        /// <returns>stringa di CodiceDocumento</returns>
        private string GetUobj()
        {
            // Used only to pass the document code to the article service when the article changes.
            return CodiceDocumento;
        }
        /// <summary>Intercepts the value initialization to pad the value</summary>        
        internal override string ComputeValueFromParts(string[] arr)
        {
            // The base result is padded on the right with spaces to at least 20 characters; for
            // example "AB" becomes "AB" followed by 18 spaces, while a null result stays null and
            // is returned unchanged.
            string res = base.ComputeValueFromParts(arr);
            if (res == null)
            {
                return null;
            }
            return res.PadRight(20);
        }

        /// <summary>
        /// intercetta l'evento generico del padre sul focus; per le varianti attiva il default se presente
        /// </summary>
        internal override void OnFocusPart(int index)
        {
            // The base handler runs first, then the index is stored so that later runtime requests
            // for "Current" identifiers use the part that last had focus.
            base.OnFocusPart(index);
            _lastFocusedIndex = index;
            MultiTextVariante part = (MultiTextVariante)Parts[index];
            // A default is applied only to an empty part that has one configured and whose default
            // is not empty; for example a blank part with default "01" becomes "01" on focus, but
            // a part already holding "05" keeps it.
            if (!string.IsNullOrEmpty(part.Value))
            {
                return;
            }

            if (!part.HaveDefaultValue)
            {
                return;
            }

            string tuoDo = part.DefaultValue;

            if (string.IsNullOrEmpty(tuoDo))
            {
                return;
            }

            UpdatePart(index, tuoDo);
        }
        
        /// <summary>Start component</summary>
        public override void Activate()
        {
            // The lookup is known only if the get subscription earlier received a
            // TMSVarianteLookup; otherwise activation stops after the base call.
            base.Activate();

            if (_varianteLk == null)
            {
                return;
            }

            // Passing this control to the lookup's Subscribe lets the lookup attach to this
            // control's set event, which is how requests such as LookupEnabling reach it.
            ICanSubscribeSetRuntimeValueRequest subscriber = _varianteLk;
            ICanHandleSetRuntimeValueRequest handler = this;
            if (subscriber != null && handler != null)
            {
                subscriber.Subscribe(handler);
            }
        }

        /// <summary>Handles the change of a view value.</summary>
        /// <param name="index">index of part</param>
        /// <returns>dictionary with controller parameters</returns> 
        protected override IDictionary<string, object> OnCurrentPartValueSet(int index)
        {
            // The base dictionary is extended with "valid" and, on failure, "message"; an index
            // past the last part returns the base dictionary untouched.
            IDictionary<string, object> par = base.OnCurrentPartValueSet(index);
            if (index >= this.Parts.Count)
            {
                return par;
            }

            MultiTextVariante part = (MultiTextVariante)Parts[index];
            // Part.Value is trimmed, so a part holding only spaces is treated as empty and goes to
            // the mandatory check below.
            string partValue = part.Value.Trim();
            if (!string.IsNullOrEmpty(partValue))
            {
                // A value in a disabled part is only logged as a warning; validation still goes
                // on.
                if (!part.Enabled)
                {
                    String warnMsg = string.Format("you are trying to set the value {0} to the disabled part {1}! This should not happen.", partValue, part.CodiceVariante);
                    if (BaseComponent.Logger.IsWarnEnabled())
                    {
                        BaseComponent.Logger.Warn(warnMsg);
                    }
                }

                //gestione valori campo numerico molto lungo con decimali
                if (part.TypeIndex == 1 && part.Numint > 0)
                {
                    // Length checks apply only to numeric parts with a positive Numint; for
                    // example with Numint 3 and Numdec 2, "1234" and "12,345" are rejected here,
                    // while "12,34" goes on to the service check.
                    int index2Separator = partValue.IndexOf(',');
                    if (index2Separator >= 0)
                    {
                        string first = partValue.Substring(0, index2Separator);
                        string second = index2Separator == partValue.Length ? null : partValue.Substring(index2Separator + 1);

                        // The && binds tighter than ||, so the check reads: integer digits longer
                        // than Numint, or decimal digits longer than Numdec.
                        if (!string.IsNullOrEmpty(first) && first.Trim().Length > part.Numint || (!string.IsNullOrEmpty(second) && second.Trim().Length > part.Numdec))
                        {
                            part.IsValid = false;
                            par["message"] = "Digitare correttamente i numeri interi/decimali";
                            par["valid"] = part.IsValid;
                            return par;
                        }
                    }
                    else if (partValue.Trim().Length > part.Numint)
                    {
                        part.IsValid = false;
                        par["message"] = "Digitare correttamente i numeri interi/decimali";
                        par["valid"] = part.IsValid;
                        return par;
                    }
                }

                // The article code is fetched through the get event on each validation, and the
                // control's whole current Value is passed along with the part's own value.
                string codiceArticolo = this.CodiceArticolo;
                string codiceVariante = (string)this.Value;
                part.IsValid = _articoloService.ValidateVariantePart(codiceArticolo, codiceVariante, partValue, part);
                if (!part.IsValid)
                {
                    par["message"] = "Valore inserito non presente in archivio o non valido";
                    // Only automatic variants can create a missing option: with RichiestaConferma
                    // the user is asked first, otherwise the option is created at once unless
                    // AperturaOpzioniGesColl is set.
                    if (part.Automatica)
                    {
                        if (part.RichiestaConferma)
                        {
                            // The confirmation needs a hosting form; if none is found an exception
                            // is thrown instead of creating the option.
                            BaseForm form = TryGetForm(true);
                            if (form == null)
                            {
                                throw new ArgumentNullException("expected not null BaseForm");
                            }
                            // Creation runs in the message-box callback and only on Yes; the
                            // dictionary returned below still reports the failed validation.
                            Action<TMSMessageBox.Result> updateAndCreate = (res) =>
                            {
                                if (res != TMSMessageBox.Result.Yes)
                                {
                                    return;
                                }

                                CreateOpzioneAndUpdatePart(part);
                            };

                            form.ShowMessageBox(
                                FrameworkServices.MessageComposer.GetDescriptionFromCode(28742L),
                                "Vuoi salvare il valore di variante?",
                                TMSMessageBox.Style.YesNo,
                                updateAndCreate);

                        }
                        else if (!part.AperturaOpzioniGesColl)
                        {
                            CreateOpzioneAndUpdatePart(part);
                        }
                    }
                }
            }
            else
            {
                // An empty value is valid unless the part is mandatory, in which case the "missing
                // mandatory value" message is added.
                if (part.IsMandatory)
                {
                    part.IsValid = false;
                    par["message"] = "Valore obbligatorio mancante";
                }
                else
                {
                    part.IsValid = true;
                }
            }

            par["valid"] = part.IsValid;
            return par;
        }

        /// <summary>
        /// metodo che effettua la creazione e aggiorna le informazioni sulla variante
        /// </summary>
        /// <param name="part">riferimento alla Variante</param>
        private void CreateOpzioneAndUpdatePart(MultiTextVariante part)
        {
            if (part == null) throw new ArgumentNullException("part");
            // The part's value is passed as both string arguments, so the new option is created
            // from the text the user typed.
            bool created = _articoloService.CreateOpzione(part.CodiceVariante, part.Value, part.Value);
            if (!created)
            {
                // A failed creation throws, so the part is not updated.
                throw new InvalidOperationException("Error occuring create Opzione");
            }
            // The part's position in Parts is looked up again, so the update targets the same part
            // the option was created for.
            UpdatePart(Parts.IndexOf(part), part.Value);
        }

        #region Identifiers

        /// <summary>
        /// Keys used in the runtime-value switches below; the proxy properties pass the same text
        /// as string literals, so renaming a constant without changing those literals would make
        /// the requests fall into the default branch.
        /// </summary>
        internal static class Identifiers
        {
            internal const string CurrentCodVar = "CurrentCodVar";
            internal const string CurrentPartValue = "CurrentPartValue";
            internal const string CurrentHaveRaggruppamento = "CurrentHaveRaggruppamento";
            internal const string CurrentCodRaggruppamento = "CurrentCodRaggruppamento";
            internal const string CodiceArticolo = "CodiceArticolo";
            internal const string CodiceVariante = "CodiceVariante";
            internal const string ArticoloIsChanged = "ArticoloIsChanged";
            internal const string IsDescrizioneArticoloRevocata = "IsDescrizioneArticoloRevocata";
            internal const string IsArticoloValid = "IsArticoloValid";
            internal const string ArrConfCommAttualeID = "ArrConfCommAttualeID";
            internal const string IsInInsert = "IsInInsert";            
        }

        #endregion
        #region Subscribers

        void ICanSubscribeGetRuntimeValueRequest.Subscribe(ICanHandleGetRuntimeValueRequest handler)
        {
            if (handler == null)
            {
                throw new ArgumentNullException("handler");
            }

            // The handler's get requests are answered by this control from then on.
            handler.GetRuntimeValueRequest += OnGetRuntimeValueRequest;

            TMSVarianteLookup vl = handler as TMSVarianteLookup;
            if (vl == null)
            {
                return;
            }
            // Remembered for Activate, which hands this control to the same lookup for set
            // requests.
            this._varianteLk = vl;
            // SingleOrDefault throws if the context menu holds more than one
            // TMSVarianteArticoloLookup item, and returns null if it holds none.
            TMSVarianteArticoloLookup varianteArticoloLk = vl.ContextMenu.MenuItems.OfType<TMSVarianteArticoloLookup>().SingleOrDefault();
            if (varianteArticoloLk == null)
            {
                return;
            }

            ((ICanSubscribeGetRuntimeValueRequest)this).Subscribe(varianteArticoloLk);

        }

        /// <summary>
        /// Subscriber of would-be GetRuntimeValueRequest events. To be called only by the ICanSubscribeXXXXX
        /// </summary>
        /// <param name="sender">Sender of the event</param>
        /// <param name="args">Details of the event</param>
        private void OnGetRuntimeValueRequest(object sender, GetRuntimeValueEventArgs args)
        {
            // Each known identifier writes Result; an unknown one sets Cancel so the requester can
            // tell the key is not served here.
            if (args == null)
            {
                throw new ArgumentNullException("args");
            }
            if (string.IsNullOrEmpty(args.Identifier))
            {
                throw new ArgumentException("Identifier null", "args");
            }
            string identifier = args.Identifier;
            switch (identifier)
            {
                case Identifiers.CurrentCodVar:
                    // The four "Current" identifiers index Parts with the last focused index. Its
                    // starting value is 0, so the first part is used until a part has taken
                    // focus.
                    MultiTextVariante currentCodicePart = (MultiTextVariante)Parts[_lastFocusedIndex];
                    args.Result = currentCodicePart.CodiceVariante;
                    break;
                case Identifiers.CurrentPartValue:
                    MultiTextVariante currentPart = (MultiTextVariante)Parts[_lastFocusedIndex];
                    args.Result = currentPart.Value;
                    break;
                // The article code is not stored here: it is asked in turn of whoever is attached
                // to this control's own get event.
                case Identifiers.CodiceArticolo:
                    args.Result = this.CodiceArticolo;
                    break;
                case Identifiers.CodiceVariante:
                    args.Result = this.Value;
                    break;
                case Identifiers.CurrentHaveRaggruppamento:
                    MultiTextVariante currentVariante = (MultiTextVariante)Parts[_lastFocusedIndex];
                    args.Result = currentVariante.HaveRaggruppamento;
                    break;
                case Identifiers.CurrentCodRaggruppamento:
                    MultiTextVariante currentRaggruppamentoVariante = (MultiTextVariante)Parts[_lastFocusedIndex];
                    args.Result = currentRaggruppamentoVariante.CodiceRaggruppamento;
                    break;
                case Identifiers.IsDescrizioneArticoloRevocata:
                    // Answered through the private proxy, so this request raises a further get
                    // request on this control's own event.
                    args.Result = IsDescrizioneArticoloRevocata;
                    break;
                case Identifiers.IsArticoloValid:
                    args.Result = IsArticoloValid;
                    break;
                case Identifiers.ArrConfCommAttualeID:
                    args.Result = ArrConfCommAttuale;
                    break;
                case Identifiers.IsInInsert:
                    args.Result = IsInInsert;
                    break;
                default:
                    // Covers keys such as ArticoloIsChanged that exist only for set requests.
                    args.Cancel = true;
                    break;
            }
        }

        void ICanSubscribeSetRuntimeValueRequest.Subscribe(ICanHandleSetRuntimeValueRequest handler)
        {
            if (handler == null)
            {
                throw new ArgumentNullException("handler");
            }

            // Set requests raised by the handler now reach OnSetRuntimeValueRequest.
            handler.SetRuntimeValueRequest += OnSetRuntimeValueRequest;
            var v = handler as TMSVarianteLookup;
            if (v == null)
            {
                return;
            }

            // Only a TMSVarianteLookup is moved next to this control; its article-lookup menu item
            // is subscribed with the same recursive call.
            AdjustLookupLayout(v);

            TMSVarianteArticoloLookup varianteArticoloLk = v.ContextMenu.MenuItems.OfType<TMSVarianteArticoloLookup>().SingleOrDefault();
            if (varianteArticoloLk == null)
            {
                return;
            }

            ((ICanSubscribeSetRuntimeValueRequest)this).Subscribe(varianteArticoloLk);
        }

        /// <summary>
        /// Subscriber of would-be SetRuntimeValueRequest events. To be called only by the ICanSubscribeXXXXX
        /// </summary>
        /// <param name="sender">Sender of the event</param>
        /// <param name="args">Details of the event</param>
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
            string identifier = args.Identifier;
            switch (identifier)
            {
                case Identifiers.CurrentPartValue:
                    {
                        // A value that is not a string arrives as null and is written to the part
                        // as null.
                        string partValue = args.Value as String;
                        // The update targets the part that last had focus, part 0 if none has had
                        // it yet.
                        UpdatePart(_lastFocusedIndex, partValue);

                        // Finds the last enabled part, falling back to 0 when none is enabled; for
                        // example with parts 0 to 2 enabled and part 3 disabled it picks 2.
                        int componentToBeSelected = 0;
                        for (int i = Parts.Count - 1; i >= 0; i--)
                        {
                            if (Parts[i].Enabled)
                            {
                                componentToBeSelected = i;
                                break;
                            }
                        }

                        if (_lastFocusedIndex == componentToBeSelected)
                        {
                            //componente attivo; per la modifica della descrizione restituirebbe la cosa sbagliata. ex 80_ per de 85 => 80
                            string[] arr = Parts.Select(o => o.Value).ToArray();
                            // When the edited part is the last enabled one, the whole value is
                            // rebuilt from all parts and padded by ComputeValueFromParts before it
                            // is assigned.
                            string computedValueFromParts = ComputeValueFromParts(arr);
                            if (BaseComponent.Logger.IsDebugEnabled())
                            {
                                BaseComponent.Logger.Debug("forced ComputedValueFromParts='{0}'", computedValueFromParts);
                            }
                            Value = computedValueFromParts;
                        }
                        else
                        {
                            // Otherwise focus is sent back to this control through its host
                            // controller so the user can go on to the next part.
                            this.Host.CreateController(this).SendSetFocus();
                        }
                    }
                    break;
                case Identifiers.CodiceVariante:
                    // The incoming object is assigned as it is, with no conversion;
                    // TMSVarianteArticoloLookup uses this to push its selected value.
                    Value = args.Value;
                    break;
                case Identifiers.ArticoloIsChanged:
                    IEnumerable<IConfigVarianteContract> enumImp = Parts.Cast<IConfigVarianteContract>();
                    // Enabling is computed again with the current article code and the document
                    // code, which replaces the setup done by InitParts with null codes.
                    _articoloService.ConfiguraAbilitazioni(enumImp, this.Tipo, this.CodiceArticolo, this.GetUobj());
                    int index = 0;
                    // Writing part 0's own value back refreshes the control after the enabling
                    // change; this needs at least one part, or the index throws.
                    var value = Parts[index].Value;
                    UpdatePart(index, value);
                    HandleLookupEnabling();
                    break;
                case Identifiers.ArrConfCommAttualeID:
                    List<List<object>> vp = new List<List<object>>();
                    try
                    {
                        // A value of another type makes the cast throw and the empty list created
                        // above is kept; a null value casts without error and is stored as null.
                        vp = (List<List<object>>)(args.Value);
                    }
                    catch { }
                    ArrConfCommAttuale = vp;
                    break;
                default:
                    args.Cancel = true;
                    break;
            }
        }

        private void HandleLookupEnabling()
        {
            // The result is computed first, but it is sent only when the control itself is
            // enabled.
            bool anyEnabled = Parts.Where(x=>x.Enabled).Any();
            if (!Enabled) //se non sono abilitato non attivo mai la lokup: mantengo il modo di funzionare precedente
            {
                return;
            }

            // Goes out through the set event, so with no set subscriber nothing happens.
            LookupEnabling = anyEnabled;
        }

        private void AdjustLookupLayout(TMSVarianteLookup lookup)
        {
            // The two controls count as on the same row when their Y values differ by less than 5;
            // for example Y 50 and 52 match, while 50 and 55 do not.
            double currentY = this.LayoutInfo.Pos.Y;
            double lkY = lookup.LayoutInfo.Pos.Y;
            const double LayoutThreshold = 5;
            if (lkY - LayoutThreshold < currentY && currentY < lkY + LayoutThreshold)
            {
                const double Displacement = 5;
                var currentWidth = this.LayoutInfo.Size.Width;
                var currentX = this.LayoutInfo.Pos.X;
                ILayoutInfoSet lookupLayout = (ILayoutInfoSet)lookup.LayoutInfo;
                // The lookup is placed 5 units to the right of this control's right edge; for
                // example X 100 with width 200 gives 305, and the lookup keeps its own Y.
                var newX = currentX + currentWidth + Displacement;
                lookupLayout.Pos = new Point(newX, lookup.LayoutInfo.Pos.Y);
            }
        }

        #endregion
        #region Publisher
        event EventHandler<GetRuntimeValueEventArgs> ICanHandleGetRuntimeValueRequest.GetRuntimeValueRequest
        {
            add
            {
                // Null handlers are ignored when adding or removing, so the backing delegate
                // changes only for real handlers.
                if (value != null)
                {
                    this._getHandler += value;
                }
            }
            remove
            {
                if (value != null)
                {
                    this._getHandler -= value;
                }
            }
        }

        /// <summary>
        /// API method to retrieve from external component the specified value
        /// </summary>
        /// <remarks>
        /// Be carefull when requesting, in your controller code, a value for a type like DateTime;
        /// might an error occur, user will probably notice inconsistent time related messages while using the program
        /// </remarks>
        /// <typeparam name="TResult">Desired type of the retrieved value</typeparam>
        /// <param name="identifier">Identifies the value you want to retrieve</param>
        /// <returns>The requested value</returns>
        public TResult GetRuntimeValue<TResult>(string identifier)
        {
            // An empty identifier is rejected before any handler runs.
            if (string.IsNullOrEmpty(identifier))
            {
                throw new ArgumentNullException("identifier");
            }
            GetRuntimeValueEventArgs args;
            if (this._getHandler != null)
            {
                args = new GetRuntimeValueEventArgs(identifier);
                // All attached handlers share one args object, so the last handler to write Result
                // or Cancel decides the outcome.
                this._getHandler(this, args);

                if (BaseComponent.Logger.IsDebugEnabled())
                {
                    BaseComponent.Logger.Debug("GetRuntimeValueEventHandler valid: 'GetRuntimeValueEventArgs' called");
                }
            }
            else
            {
                // With nobody attached, the default of TResult is returned, such as null for
                // string and false for bool, instead of throwing.
                args = new GetRuntimeValueEventArgs(identifier) { Cancel = false, Result = default(TResult) };

                if (BaseComponent.Logger.IsDebugEnabled())
                {
                    BaseComponent.Logger.Debug("GetRuntimeValueEventHandler null");
                }
            }
            // A Cancel from a handler is logged when error level is on and turned into an
            // ArgumentException naming the identifier.
            if (args.Cancel)
            {
                string message = string.Format("GetRuntimeValueEventArgs returned 'Cancel' for identifier '{0}'", identifier);
                if (this._getHandler == null)
                {
                    throw new Exception("should never happen!");
                }
                if (BaseComponent.Logger.IsErrorEnabled())
                {
                    BaseComponent.Logger.Error(message);
                }
                throw new ArgumentException(message);
            }
            // The result is unboxed or cast straight to TResult, so a handler that leaves Result
            // null makes a bool request throw, and a result of another type throws an
            // InvalidCastException.
            return (TResult)args.Result;
        }

        event EventHandler<SetRuntimeValueEventArgs> ICanHandleSetRuntimeValueRequest.SetRuntimeValueRequest
        {
            add
            {
                // Same null filter as the get event accessors.
                if (value != null)
                {
                    this._setHandler += value;
                }
            }
            remove
            {
                if (value != null)
                {
                    this._setHandler -= value;
                }
            }
        }

        /// <summary>
        /// Method to publish specified for external subscribers
        /// </summary>
        /// <param name="identifier">Identifies the value you want to set</param>
        /// <param name="value">Value to be set</param>
        public void SetRuntimeValue(string identifier, object value)
        {
            // Mirrors GetRuntimeValue: the value is copied into a fresh args object that every
            // attached handler sees.
            if (string.IsNullOrEmpty(identifier))
            {
                throw new ArgumentNullException("identifier");
            }
            SetRuntimeValueEventArgs args;
            if (this._setHandler != null)
            {
                args = new SetRuntimeValueEventArgs(identifier);
                args.Value = value;
                this._setHandler(this, args);

                if (BaseComponent.Logger.IsDebugEnabled())
                {
                    BaseComponent.Logger.Debug("SetRuntimeValueEventHandler valid: 'SetRuntimeValueEventArgs' called");
                }
            }
            else
            {
                // With nobody attached the value is dropped; the Cancel check below needs a
                // handler, so this path never throws.
                args = SetRuntimeValueEventArgs.Empty;

                if (BaseComponent.Logger.IsDebugEnabled())
                {
                    BaseComponent.Logger.Debug("SetRuntimeValueEventHandler null: using 'SetRuntimeValueEventArgs.Empty'");
                }
            }
            // Any handler setting Cancel makes the whole call throw, even if other handlers
            // accepted the value.
            if (args.Cancel && this._setHandler != null)
            {
                string message = string.Format("SetRuntimeValueEventArgs returned 'Cancel' for identifier '{0}'", identifier);
                if (BaseComponent.Logger.IsErrorEnabled())
                {
                    BaseComponent.Logger.Error(message);
                }
                throw new ArgumentException(message);
            }
        }

        #endregion
        #region managed proxies
        /// <summary>
        /// Set proxy for external linked component's API call
        /// </summary>
        public bool LookupEnabling
        {
            set
            {
                // Write-only: the flag is sent to set subscribers and nothing is stored here.
                this.SetRuntimeValue("LookupEnabling", value);
            }
        }

        /// <summary>
        /// Get proxy for external linked TMSArticolo component's API call
        /// </summary>
        public string CodiceArticolo
        {
            get
            {
                // Each read is a fresh get request, so the value is never cached and an unanswered
                // request returns null.
                return this.GetRuntimeValue<string>("CodiceArticolo");
            }
        }

        /// <summary>
        /// Get proxy for external linked Form's API call
        /// </summary>
        public bool IsInInsert
        {
            get
            {
                // With no get handler attached this reads false.
                return this.GetRuntimeValue<bool>("IsInInsert");
            }
        }

        /// <summary>
        /// Get proxy for external linked TMSArticolo component's API call
        /// </summary>
        private bool IsDescrizioneArticoloRevocata
        {
            get
            {
                // Read only when a subscribed component asks for IsDescrizioneArticoloRevocata, so
                // the request is passed on to this control's own get handlers.
                return this.GetRuntimeValue<bool>("IsDescrizioneArticoloRevocata");
            }
        }

        /// <summary>
        /// Get proxy for external linked TMSArticolo component's API call
        /// </summary>
        private bool IsArticoloValid
        {
            get
            {
                // Like the previous proxy, this only passes a subscriber's request on to this
                // control's own get handlers.
                return this.GetRuntimeValue<bool>("IsArticoloValid");
            }
        }
        #endregion
        #region Dispose

        protected override void DisposeManagedResources()
        {

            // Both handler lists are emptied before the base disposal, so no component keeps
            // sending or answering requests through this control.
            SolraDex.AlyCE.UI.Common.Helpers.UI.ClearEventHandlers(ref _getHandler);
            SolraDex.AlyCE.UI.Common.Helpers.UI.ClearEventHandlers(ref _setHandler);

            // The binding on CodiceDocumento is removed along with the handlers, before the base
            // class releases its own resources.
            BindingOperations.ClearBinding(this, CodiceDocumentoProperty);
            base.DisposeManagedResources();
        }

        #endregion

        /// <summary>
        /// Memorizza l'ultimo indice utilizzato
        /// </summary>        
        private int _lastFocusedIndex = 0;

        /// <summary>
        /// Passed to ConfiguraAbilitazioni on both initial setup and article change.
        /// </summary>
        TipoVariante _tipoVariante;
        /// <summary>
        /// Null until InitParts succeeds.
        /// </summary>
        IArticoloServiceContract _articoloService;
        /// <summary>
        /// Starts as an empty list; an ArrConfCommAttualeID set request replaces it, possibly with
        /// null.
        /// </summary>
        List<List<Object>> _arrConfCommAttuale = new List<List<object>>();

        /// <summary>
        /// Set only by the get subscription when it receives a TMSVarianteLookup.
        /// </summary>
        private TMSVarianteLookup _varianteLk;
        /// <summary>
        /// Receives the get handlers added through the explicit interface event; GetRuntimeValue
        /// invokes it and disposal clears it.
        /// </summary>
        private EventHandler<GetRuntimeValueEventArgs> _getHandler;
        private EventHandler<SetRuntimeValueEventArgs> _setHandler;
    }

    /// <summary>
    /// oggetto di appoggio per varianti
    /// </summary>
    public class MultiTextVariante : MultiTextPart, IConfigVarianteContract, ICloneable
    {
        /// <summary>
        /// Every contract property reads from and writes to this object, so the setters below
        /// change the configuration passed in, not a copy.
        /// </summary>
        private IConfigVarianteContract _config;

        /// <summary>
        /// Constructor to set the type in base at configuration's value type index
        /// </summary>
        /// <param name="config">Configuration definition for this instance</param>
        public MultiTextVariante(IConfigVarianteContract config)
            : base(config.TypeIndex == 0 ? MultiTextType.StringOrNumeric : MultiTextType.Numeric, Convert.ToInt32(config.Size))
        {
            // TypeIndex 0 gives a free string-or-numeric part and any other index a numeric part;
            // the width comes from the configuration's Size.
            _config = config;

            // The placeholder and regex are adjusted only for numeric parts with an integer
            // size.
            if (Type != MultiTextType.Numeric || Numint <= 0)
            {
                return;
            }

            AdjustPlaceHolder();
            AdjustRegExp();
        }

        /// <summary>
        /// set the exact placeholder char for the variante; for numeric with decimals it add also a ',' char after int part
        /// </summary>
        private void AdjustPlaceHolder()
        {
            // The character at position Numint becomes a comma; for example a six-character
            // placeholder with Numint 3 keeps its first three characters, gets a comma fourth,
            // then two more, and a Numint at or past the length leaves it unchanged.
            char[] chRes = Placeholder.ToCharArray();

            if (Numint >= chRes.Length)
            {
                return;
            }

            chRes[Numint] = ',';
            Placeholder = new string(chRes);
        }

        /// <summary>
        /// set the data complient with the exact configuration for the variante
        /// </summary>
        private void AdjustRegExp()
        {
            // Only a part of type RegExp gets the pattern, which accepts digits with at most one
            // comma, such as "12,5", "12," or an empty string.
            if (Type != MultiTextType.RegExp)
            {
                return;
            }

            this.RegExp = @"^[0-9]*\,?[0-9]*$";
        }

        public override char PlaceHolderChar
        {
            // RegExp parts show '0' as placeholder character, every other type '_'.
            get { return this.Type == MultiTextType.RegExp ? '0' : '_'; }
        }

        #region IConfigVarianteContract Members

        public string CodiceVariante
        {
            get
            {
                return _config.CodiceVariante;
            }
        }

        public string Descrizione
        {
            get
            {
                return _config.Descrizione;
            }
        }

        public int TypeIndex
        {
            get
            {
                return _config.TypeIndex;
            }
        }

        public int Size
        {
            get
            {
                return _config.Size;
            }
        }

        public int Numint
        {
            get
            {
                return _config.Numint;
            }
        }

        public int Numdec
        {
            get
            {
                return _config.Numdec;
            }
        }

        public bool Automatica
        {
            get
            {
                return _config.Automatica;
            }
        }

        public bool RichiestaConferma
        {
            get
            {
                return _config.RichiestaConferma;
            }
        }

        public bool AperturaOpzioniGesColl
        {
            get
            {
                return _config.AperturaOpzioniGesColl;
            }
        }

        /// <summary>
        /// Writes pass straight through to the configuration, so the shared configuration object
        /// sees the change too.
        /// </summary>
        public bool HaveRaggruppamento
        {
            get
            {
                return _config.HaveRaggruppamento;
            }
            set
            {
                _config.HaveRaggruppamento = value;
            }
        }

        public string CodiceRaggruppamento
        {
            get
            {
                return _config.CodiceRaggruppamento;
            }
            set
            {
                _config.CodiceRaggruppamento = value;
            }
        }

        public bool IsMandatory
        {
            get
            {
                return _config.IsMandatory;
            }
            set
            {
                _config.IsMandatory = value;
            }
        }

        public bool HaveDefaultValue
        {
            get
            {
                return _config.HaveDefaultValue;
            }
            set
            {
                _config.HaveDefaultValue = value;
            }
        }

        public string DefaultValue
        {
            get
            {
                return _config.DefaultValue;
            }
            set
            {
                _config.DefaultValue = value;
            }
        }

        public bool RiservataPerConfigurazione
        {
            get
            {
                return _config.RiservataPerConfigurazione;
            }
            set
            {
                _config.RiservataPerConfigurazione = value;
            }
        }

        #endregion
        public override char EmptyCharValue
        {
            // A space marks an empty position, which is why OnCurrentPartValueSet trims part
            // values before testing them.
            get { return ' '; }
        }

        public object Clone()
        {
            // MemberwiseClone is shallow, so the clone shares the same configuration object and
            // its setters change the original's settings as well.
            return this.MemberwiseClone();
        }
    }

    /// <summary>
    /// oggetto del descrittore lookup di varianti
    /// </summary>
    internal class TMSVarianteArticoloLookup : BaseTMSRuntimeValueLookup
    {
        public TMSVarianteArticoloLookup()
            : base(VarianteArticoloLookupName)
        {
            // The lookup result is read from the single column named here.
            this.ValueExtractor = VarianteArticoloValueExtractor;
        }

        internal protected override FilterInfo GetLookupInfo()
        {
            // The filter pairs the current article code, fetched from the variant control, with a
            // value of four spaces made by joining four single-space strings.
            const int SpecialCondPartLength = 4;
            IEnumerable<string> mut = Enumerable.Repeat(" ", SpecialCondPartLength);
            string specialCondPart = string.Join(string.Empty, mut);

            FilterInfo filter = new FilterInfo();
            filter.Add("CodArtMg66", this.CodiceArticolo);
            filter.Add("LinguaMg52", specialCondPart);
            return filter;
        }

        protected override void TrySetValue(DependencyProperty dp, object value, bool avoidEqualityCheck = false)
        {
            // The base setter always runs first; syncing back to the variant control happens only
            // for the Value property.
            base.TrySetValue(dp, value, avoidEqualityCheck);
            if (dp != ValueProperty)
            {
                return;
            }

            object partValue = this.CodiceVariante;
            object lookupValue = this.Value;
            // Equal values end here, so a value already held by the variant control is not pushed
            // back through a set request.
            if (object.Equals(partValue, lookupValue))
            {
                if (BaseComponent.Logger.IsDebugEnabled())
                {
                    BaseComponent.Logger.Debug("TMSVarianteArticoloLookup.TrySetValue(PartValue = Value) => values already in sync: ignoring change");
                }
                return;
            }

            if (BaseComponent.Logger.IsWarnEnabled())
            {
                BaseComponent.Logger.Warn("TMSVarianteArticoloLookup.TrySetValue: set TMSArticolo.PartValue from 'old' PartValue'{0}' to 'new' LookupValue'{1}'", partValue, lookupValue);
            }
            // Sends a CodiceVariante set request, which the variant control answers by assigning
            // the value as its Value.
            CodiceVariante = (string)lookupValue;
        }

        #region Managed proxies
        /// <summary>
        /// Retrieve the CodiceArticolo from the current value in TMSVariante
        /// </summary>
        private string CodiceArticolo
        {
            get
            {
                // Answered by the variant control's CodiceArticolo case, which in turn asks its
                // own get handlers.
                return this.GetRuntimeValue<string>("CodiceArticolo");
            }
        }

        /// <summary>
        /// Get/Set the CodiceVariante in TMSVariante's current value
        /// </summary>
        private string CodiceVariante
        {
            get
            {
                // Returns the variant control's full Value as text; a non-string Value makes the
                // cast throw.
                return this.GetRuntimeValue<string>("CodiceVariante");
            }
            set
            {
                this.SetRuntimeValue("CodiceVariante", value);
            }
        }
        #endregion

        /// <summary>
        /// Passed to the base constructor as this lookup's name.
        /// </summary>
        private const string VarianteArticoloLookupName = "DescrizioneArticoloMG";
        private static readonly string[] VarianteArticoloValueExtractor = new string[] { "OpzioneMg5e" };
    }
}
