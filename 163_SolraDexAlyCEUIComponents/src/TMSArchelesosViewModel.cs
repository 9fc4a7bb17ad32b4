/*
 * Backs the TMSArchelesos control by showing, for the provider's current publication, either its
 * Idknos number or its protocol text in DmsValue, and by enabling menu actions from the DMS
 * configuration and the entity state. Initialize must run before the Click methods, which call the
 * provider directly. Initialize subscribes to the publication-change event and first drops any
 * earlier subscription, and DisposeManagedResources unsubscribes. Each publication change resets
 * the display to Idknos mode, reloads DmsValue and re-notifies the computed properties. While
 * IsDmsInEditing holds, writes to DmsValue are pushed back to the provider as the protocol.
 */
using System;
using SolraDex.AlyCE.Common.Extensions;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.ViewModels;

namespace SolraDex.AlyCE.UI.Components {

    internal class TMSArchelesosViewModel : BaseComplexControlViewModel {

        /// <summary>
        /// BackColor returns green when the publication has an Idknos and grey otherwise.
        /// </summary>
        internal const string GreyColor = "#E3E3E3";
        internal const string GreenColor = "#ADFF2F";

        /// <summary>
        /// Stays null until Initialize runs, and IsDmsWithProtocollo, HasIdKnosValue and
        /// CanClickItemPublish then report false.
        /// </summary>
        private IArchelesosProvider _provider;
        /// <summary>
        /// Holds either the Idknos as text or the protocol string, depending on the display mode
        /// and the editing state.
        /// </summary>
        private string _dmsValue;
        /// <summary>
        /// True while the Idknos is shown rather than the protocol. ClickItemViewProtocol toggles
        /// it, and every new provider or publication sets it back to true.
        /// </summary>
        private bool _isDisplayedIdKnos;

        internal TMSArchelesosViewModel(IComplexControlService service) : base(service) {
        }

        public void Initialize(IArchelesosProvider provider) {
            if (provider == null) {
                throw new ArgumentNullException("provider");
            }


            // Detaches from the previous provider's publication holder, so a re-initialized view
            // model no longer reacts to the old holder's changes.
            if (_provider != null) {
                var withPubblicazione = _provider.WithPubblicazioneAttuale;
                if (withPubblicazione != null) {
                    withPubblicazione.OnPubblicazioneAttualePropertyChanged -= OnPubblicazioneAttualePropertyChangedEventHandler;
                }
            }

            _provider = provider;
            IsDisplayedIdKnos = true;
            var withPublicazioneAttuale = _provider.WithPubblicazioneAttuale;
            // Without a publication holder there is nothing to subscribe to, so the value is
            // cleared and no change notifications follow.
            if (withPublicazioneAttuale == null) {
                DmsValue = null;
                return;
            }


            withPublicazioneAttuale.OnPubblicazioneAttualePropertyChanged += OnPubblicazioneAttualePropertyChangedEventHandler;
            using (MessageContext()) {
                SetDmsValue(withPublicazioneAttuale.PubblicazioneAttuale, true);
                NotifyPropertiesChanged();
            }
        }

        /// <summary>
        /// Re-raises change notifications for the computed properties, which have no setters of
        /// their own to announce a change.
        /// </summary>
        private void NotifyPropertiesChanged() {
            using (MessageContext()) {
                NotifyPropertyChanged("NotifyPropertiesChanged");
                NotifyPropertyChanged(() => BackColor);
                NotifyPropertyChanged(() => CaptionMenuProtocollo);
                NotifyPropertyChanged(() => IsDmsInEditing);
            }
        }

        /// <summary>
        /// Runs on each publication change, returns to Idknos mode and reloads the value from the
        /// publication carried in args, not from the provider.
        /// </summary>
        private void OnPubblicazioneAttualePropertyChangedEventHandler(object sender, PubblicazioneEventArgs args) {
            if (args == null) {
                throw new ArgumentNullException("args");
            }

            IsDisplayedIdKnos = true;
            SetDmsValue(args.Pubblicazione, true);
            NotifyPropertiesChanged();
        }

        /// <summary>
        /// Chooses the text to show. A null publication clears the value. With displayKnos true,
        /// editing mode shows Protocollo; otherwise an Idknos of 1234 gives "1234" and a missing
        /// Idknos gives null. With displayKnos false, Protocollo is always shown.
        /// </summary>
        private void SetDmsValue(IPubblicazioneAttualeContract pubblicazione, bool displayKnos) {
            if (pubblicazione == null) {
                DmsValue = null;
                return;
            }

            if (displayKnos) {
                if (IsDmsInEditing) {
                    DmsValue = pubblicazione.Protocollo;
                } else {
                    DmsValue = pubblicazione.Idknos.HasValue ? Convert.ToString(pubblicazione.Idknos.Value) : null;
                }
            } else {
                DmsValue = pubblicazione.Protocollo;
            }
        }

        #region TMSArchelesos Properties

        public string DmsValue {
            get {
                return _dmsValue;
            }
            set {
                // Returns early on an unchanged value, so there is neither a provider write nor a
                // notification.
                if (Equals(_dmsValue, value)) {
                    return;
                }
                _dmsValue = value;
                // Only in editing mode does the value go back to the provider as the protocol, and
                // outside it the value is for display only.
                if (IsDmsInEditing) {
                    _provider.SetProtocollo(_dmsValue);
                }
                using (MessageContext()) {
                    NotifyPropertyChanged(() => DmsValue);
                }
            }
        }

        /// <summary>
        /// Editable only when the DMS uses WinSed protocols, a publication holder exists, the
        /// current publication has no Idknos, and the entity is Modified or PersistentControlled. A
        /// null current publication still allows editing when the entity state matches.
        /// </summary>
        public bool IsDmsInEditing {
            get {
                if (!IsDmsWithProtocollo) {
                    return false;
                }

                var withPubblicazione = _provider.WithPubblicazioneAttuale;
                if (withPubblicazione == null) {
                    return false;
                }

                var pubblicazione = withPubblicazione.PubblicazioneAttuale;
                if (withPubblicazione.PubblicazioneAttuale != null) {
                    if (pubblicazione.Idknos != null) {
                        if (pubblicazione.Idknos.HasValue) {
                            return false;
                        }
                    }
                }

                return IsEntityInProperState(withPubblicazione);
            }
        }

        /// <summary>
        /// True only with a DMS configuration that has HM40Enabled and WithProtocollo set and whose
        /// ModalitaProtocollo equals the WinSed enum value.
        /// </summary>
        public bool IsDmsWithProtocollo {
            get {
                if (_provider == null) {
                    return false;
                }

                var dms = _provider.DMSConfiguration;
                if (dms == null) {
                    return false;
                }
                if (!dms.HM40Enabled || !dms.WithProtocollo) {
                    return false;
                }
                return dms.ModalitaProtocollo == (Int32)EnumDmsProtocollo.WinSed;
            }
        }

        private Boolean IsEntityInProperState(IWithPubblicazioneAttuale withPubblicazione) {
            if (withPubblicazione == null) {
                throw new ArgumentNullException("withPubblicazione");
            }
            //non posso leggere la proprietà State perchè nessuna classe di base lo implementa
            var be = (BaseEntity)withPubblicazione;
            // Any other entity state blocks both protocol editing and publishing.
            return (be.State == State.Modified) || (be.State == State.PersistentControlled);
        }

        #endregion

        #region Lookup

        /// <summary>
        /// The label opens the viewer, and it is enabled only when an Idknos exists.
        /// </summary>
        public Boolean CanClickLabel() {
            return HasIdKnosValue;
        }

        public void ClickLabel() {
            _provider.ShowViewer();
        }

        public Boolean CanClickLookup() {
            return IsDmsInEditing;
        }

        public void ClickLookup() {
            _provider.GetProtocolFromLookup();
        }

        public String BackColor {
            get {
                if (HasIdKnosValue) {
                    return GreenColor;
                }
                return GreyColor;
            }
        }

        public void ClickItemLookupProtocols() {
            ClickLookup();
        }

        public Boolean CanClickItemLookupProtocols() {
            return IsDmsInEditing;
        }
        #endregion

        #region Visualizza Codice Protocollo o Archiviazione
        /// <summary>
        /// In Idknos mode the caption is read from message code 67822 through the message composer,
        /// and in protocol mode it is a fixed text.
        /// </summary>
        public String CaptionMenuProtocollo {
            get {
                if (IsDisplayedIdKnos) {
                    return FrameworkServices.MessageComposer.GetDescriptionFromCode(67822);
                }
                else {
                    return "Visualizza codice archiviazione";
                }
            }
        }

        /// <summary>
        /// HasIdKnosValue, which CanClickItemViewProtocol requires, has already checked that the
        /// holder and the publication are not null.
        /// </summary>
        public void ClickItemViewProtocol() {

            using (MessageContext()) {
                // SetDmsValue runs before the flag flips, so its argument selects the mode being
                // switched to: in Idknos mode the protocol is loaded, otherwise the Idknos is
                // loaded.
                if (IsDisplayedIdKnos) {
                    SetDmsValue(_provider.WithPubblicazioneAttuale.PubblicazioneAttuale, false);
                } else {
                    SetDmsValue(_provider.WithPubblicazioneAttuale.PubblicazioneAttuale, true);
                }
                IsDisplayedIdKnos = !IsDisplayedIdKnos;
                NotifyPropertyChanged(() => CaptionMenuProtocollo);
            }
        }

        public bool IsDisplayedIdKnos {
            get {
                return _isDisplayedIdKnos;
            }
            set {
                if (Equals(value, _isDisplayedIdKnos)) {
                    return;
                }
                _isDisplayedIdKnos = value;
                using (MessageContext()) {
                    NotifyPropertyChanged(() => IsDisplayedIdKnos);
                    // The caption depends on this flag, so it is re-notified as well.
                    NotifyPropertyChanged(() => CaptionMenuProtocollo);
                }
            }
        }

        /// <summary>
        /// Toggling applies only with a WinSed protocol DMS and an existing Idknos.
        /// </summary>
        public Boolean CanClickItemViewProtocol() {
            return IsDmsWithProtocollo && HasIdKnosValue;
        }
        #endregion

        #region Azioni sulla pubblicazione

        public void ClickItemPublish() {
            _provider.Publish();
        }

        /// <summary>
        /// Publishing needs a holder with a non-empty Guid and a proper entity state, and in
        /// editing mode a protocol must also be entered. For example, a Modified entity in editing
        /// mode with an empty DmsValue gives false, and the same entity with "P1" gives true.
        /// </summary>
        public Boolean CanClickItemPublish() {
            if (_provider == null) {
                return false;
            }
            var withPubblicazione = _provider.WithPubblicazioneAttuale;
            if (withPubblicazione == null || withPubblicazione.Guid == Guid.Empty) {
                return false;
            }
            if (!IsEntityInProperState(withPubblicazione)) {
                return false;
            }
            return !IsDmsInEditing || !String.IsNullOrEmpty(DmsValue);
        }

        public void ClickItemViewLinks() {
            _provider.ShowLinks();
        }

        public Boolean CanClickItemViewLinks() {
            return HasIdKnosValue;
        }

        public void ClickItemRemovePublication() {
            _provider.RemoveAssociation();
        }

        public Boolean CanClickItemRemovePublication() {
            return HasIdKnosValue;
        }
        #endregion

        #region Utilities
        /// <summary>
        /// True only when the DMS configuration has HasKnos set and the current publication carries
        /// an Idknos.
        /// </summary>
        private Boolean HasIdKnosValue {
            get {
                if (_provider == null) {
                    return false;
                }

                var dms = _provider.DMSConfiguration;
                if (dms == null || !dms.HasKnos) {
                    return false;
                }

                var withPubblicazione = _provider.WithPubblicazioneAttuale;
                if (withPubblicazione == null) {
                    return false;
                }

                var pubblicazione = withPubblicazione.PubblicazioneAttuale;
                if (pubblicazione == null) {
                    return false;
                }
                if (pubblicazione.Idknos != null) {
                    if (pubblicazione.Idknos.HasValue) {
                        return true;
                    }
                }
                return false;
            }
        }
        #endregion

        /// <summary>
        /// Removes the handler, so the publication holder no longer references this view model
        /// through the event.
        /// </summary>
        protected override void DisposeManagedResources() {
            base.DisposeManagedResources();

            if (_provider == null) {
                return;
            }

            var withPubblicazione = _provider.WithPubblicazioneAttuale;
            if (withPubblicazione != null) {
                withPubblicazione.OnPubblicazioneAttualePropertyChanged -= OnPubblicazioneAttualePropertyChangedEventHandler;
            }
        }
    }
}
