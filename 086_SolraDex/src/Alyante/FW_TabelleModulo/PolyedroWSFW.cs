/*
 * Holds one row of the FW90_TPSERVICES table: a service configuration keyed by a 16-bit service
 * id, with its URL, credential, database and menu settings. Each property setter raises change
 * notifications around the store. The two password setters first pass the value through
 * EncryptPassword. The nested key reads and writes the id through its owning entity when bound,
 * and CurrentKey feeds that id into ValidateImplementation, which adds required-field rules for
 * ids 1 and 4 on top of the base rules. Nested static classes map each property to its
 * notification name and its column name.
 */
namespace SolraDex.Alyante.FW_TabelleModulo {
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;
    using SolraDex.AlyCE.Services;
    using SolraDex.Alyante.FW_TabelleModulo.Messages;
    using SolraDex.Alyante.Security;

    [DataContract(IsReference = true)]
    [MetadataType(typeof(PolyedroWSFW_Validations))]
    public partial class PolyedroWSFW : BaseEntity, IEntityWithTypedKey<PolyedroWSFW.PolyedroWSFWKey> {

        /// <summary>
        /// Endpoint paths, paired by name with the descriptions below; the first three begin with a
        /// slash and the last three do not.
        /// </summary>
        public const string MenuServiceEndpoint = "/wsme/pw";
        public const string MessagesServiceEndpoint = "/ws/notifiche";
        public const string WidgetAppsServiceEndpoint = "/wsme/smartapp";
        public const string AuthServiceEndpoint = "wsme/admin";
        public const string WorkFlowAppsServiceEndpoint = "wsme/wfo";
        public const string ReportServerServiceEndpoint = "wsme/rs";

        public const string MenuServiceDescription = "Sincronizzazione menu applicativo";
        public const string MessagesServiceDescription = "Sincronizzazione messaggi";
        public const string WidgetAppsServiceDescription = "Servizio Widget Apps";
        public const string AuthServiceDescription = "Servizio autenticazione";
        public const string WorkFlowAppsServiceDescription = "Workflow";
        public const string ReportServerServiceDescription = "Servizio Report Server";

        #region Entity implementation

        /// <summary>
        /// Typed primary key holding only Idservizio; it is serialized by reference like the
        /// entity.
        /// </summary>
        [DataContract(IsReference = true)]
        public class PolyedroWSFWKey : BaseKey {
            /// <summary>
            /// Used only while the key has no EntityOwner; once bound, the owner's Idservizio is
            /// read and written instead.
            /// </summary>
            private System.Int16 _idservizio;

            public PolyedroWSFWKey() {
            }

            public PolyedroWSFWKey(PolyedroWSFW currentEntity)
                : base(currentEntity) {
            }


            /// <summary>
            /// Keeps key and entity in step: reading a bound key returns the entity's current id,
            /// and writing it updates both this field and the entity.
            /// </summary>
            [DataMember]
            public System.Int16 Idservizio {
                // For example, if the bound entity's Idservizio is later set to 4, this getter
                // returns 4 without the key being touched.
                get {
                    if (EntityOwner != null) return (EntityOwner as PolyedroWSFW).Idservizio;
                    return _idservizio;
                }
                // The local field is written even when bound, so the key keeps the last value if
                // it is later detached.
                set {
                    _idservizio = value;
                    if (EntityOwner != null) (EntityOwner as PolyedroWSFW).Idservizio = value;
                }
            }
        }

        /// <summary>
        /// Exposes the base IEntityWithKey key with its concrete type, so callers such as
        /// ValidateImplementation can read Idservizio directly.
        /// </summary>
        public PolyedroWSFWKey CurrentKey {
            get { return (PolyedroWSFWKey)((IEntityWithKey)this).CurrentKey; }
        }

        /// <summary>
        /// Equality is decided in stages, and any stage can reject: base.Equals, then the service
        /// id, then CustomEqualityEvaluationForAddedItems, then ExtendEquals if this instance
        /// implements ICanExtendEntityEquals.
        /// </summary>
        public override bool Equals(object obj) {
            if (!base.Equals(obj)) return false;

            // Only reached after base.Equals has returned true for obj.
            var typedEntity = (PolyedroWSFW)obj;

            if (!object.Equals(this.Idservizio, typedEntity.Idservizio)) return false;

            if (!CustomEqualityEvaluationForAddedItems(typedEntity)) return false;

            var extendedEntity = this as ICanExtendEntityEquals<PolyedroWSFW>;
            if (extendedEntity == null) return true;

            return extendedEntity.ExtendEquals(typedEntity);
        }

        /// <summary>
        /// Hashes the service id, mixing in ExtendGetHashCode by XOR when the instance implements
        /// the extension interface, which mirrors the stages Equals uses.
        /// </summary>
        public override int GetHashCode() {
            int hashCode = Idservizio.GetHashCode();

            var extendedEntity = this as ICanExtendEntityEquals<PolyedroWSFW>;
            if (extendedEntity == null) return hashCode;

            return hashCode ^ extendedEntity.ExtendGetHashCode();
        }

        /// <summary>
        /// Two null operands are equal; a null left operand against a non-null right one is not;
        /// otherwise the result is whatever Equals returns.
        /// </summary>
        public static bool operator ==(PolyedroWSFW obj, PolyedroWSFW other) {
            if ((object)obj == null) return (object)other == null;
            return obj.Equals(other);
        }

        public static bool operator !=(PolyedroWSFW obj, PolyedroWSFW other) {
            return !(obj == other);
        }

        /// <summary>
        /// Returns a key with no owner, whose Idservizio lives in its own field.
        /// </summary>
        public override IEntityKey CreateKey() {
            return new PolyedroWSFWKey();
        }

        /// <summary>
        /// Returns a key bound to the given entity; the cast throws InvalidCastException for any
        /// other entity type.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity) {
            return new PolyedroWSFWKey((PolyedroWSFW)currentEntity);
        }

        #endregion

        #region Pre Set Action

        /// <summary>
        /// Called by the Pwd setter before storing. Null or empty values pass through unchanged, so
        /// clearing the password stores null or empty.
        /// </summary>
        private void PreSet_Pwd(ref string value) {
            if (string.IsNullOrEmpty(value)) return;
            var encrypted = this.EncryptPassword(value);
            value = encrypted;
        }

        /// <summary>
        /// Same rule as PreSet_Pwd, applied to the Pwdauth setter.
        /// </summary>
        private void PreSet_Pwdauth(ref string value) {
            if (string.IsNullOrEmpty(value)) return;
            var encrypted = this.EncryptPassword(value);
            value = encrypted;
        }

        /// <summary>
        /// Turns a plain password into the stored form with PasswordStorage.XOREncrypt.
        /// </summary>
        private string EncryptPassword(string pwd) {
            // A value starting with this fixed prefix is returned as is instead of being passed to
            // XOREncrypt.
            if (pwd.StartsWith("ô§W"))
                return pwd;

            // A new PasswordStorage is created on every call.
            try {
                var store = new PasswordStorage();
                return store.XOREncrypt(pwd);
            }
            catch (Exception ex) {
                // Logger is assigned in the static constructor, so it is set before any instance
                // can reach this line.
                if (Logger.IsErrorEnabled()) Logger.Error("Cannot encrypt password. Error: '{0}'", ex);
                // On failure the setter stores an empty string. For the menu service (id 1),
                // validation then rejects the entity, because an empty Pwd fails the check.
                return string.Empty;
            }
        }
        #endregion

        #region Validation

        /// <summary>
        /// Runs the base rules first and keeps their outcome. Ids 1 and 4 then get extra
        /// required-field checks; every other id gets only the base result.
        /// </summary>
        protected override bool ValidateImplementation(ValidationContext validationContext, ICollection<ValidationResult> validationResults) {
            var isValid = base.ValidateImplementation(validationContext, validationResults);
            // The id is read through CurrentKey, which returns the entity's own Idservizio when
            // the key is bound.
            switch (CurrentKey.Idservizio) {
                case 1: // Menu
                    // Se PolyedroWSFW.Idservizio è uguale a 1--> esegui i controlcli per verificare se i parametri relativi al servizio del menu siano stati tutti valorizzati 
                    // (PolyedroWS.Url e PolyedroWS.Username e PolyedroWS.Pwd e PolyedroWS.Sqlserver e PolyedroWS.Sqldatabase e PolyedroWS.IpDispatcher e PolyedroWS.Raggruppamento e PolyedroWS.Vocemenu)
                    // Se tutti i parametri non risultano valorizzati --> mostra il messaggio [S]FW_MissingParametersPublishingOnPolyedro
                    // Username and Pwd are refused only when empty, not null: PolyedroWSFWBiz.PublishBaseConfiguration writes the menu service without them.
                    if (string.IsNullOrEmpty(Url) || string.Empty.Equals(Username) || string.Empty.Equals(Pwd) || string.IsNullOrEmpty(Sqlserver) || string.IsNullOrEmpty(Sqldatabase) || string.IsNullOrEmpty(Ipdispatcher) || string.IsNullOrEmpty(Raggruppamento) || string.IsNullOrEmpty(Vocemenu)) {
                        // Adds one result with a single empty-string argument for all the missing
                        // fields together, without naming which one is missing.
                        var err = new AlyCEValidationResult(FW_TabelleModulo_MessageCodes.MissingParametersPublishingOnPolyedro, new string[] { string.Empty });
                        validationResults.Add(err);
                        // Returns false at once, whatever the base rules returned; results already
                        // added by the base call stay in the list.
                        return false;
                    }
                    break;
                case 4: // Auth
                        // Se PolyedroWS.Idservizio è uguale a 4--> esegui i controlcli per verificare se i parametri relativi al servizio di autenticazione siano stati tutti valorizzati 
                        // (PolyedroWS.Url e PolyedroWS.Userauth e PolyedroWS.Pwdauth)
                        // Se tutti i parametri non risultano valorizzati --> mostra il messaggio [S]FW_MissingParameters
                    if (string.IsNullOrEmpty(Url) || string.IsNullOrEmpty(Userauth) || string.IsNullOrEmpty(Pwdauth)) {
                        // For example, Idservizio 4 with Url "x", Userauth "u" and Pwdauth null
                        // adds exactly one MissingParameters result and returns false.
                        var err = new AlyCEValidationResult(FW_TabelleModulo_MessageCodes.MissingParameters, new string[] { string.Empty });
                        validationResults.Add(err);
                        return false;
                    }
                    break;
            }
            // Reached by ids other than 1 and 4, and by 1 or 4 once all their fields are filled.
            return isValid;
        }
        #endregion
    }

    partial class PolyedroWSFW {
        /// <summary>
        /// Column names in FW90_TPSERVICES, one per property of the same name.
        /// </summary>
        public static class DatabaseInformations {
            public const string TableName = "FW90_TPSERVICES";
            public const string Descrizione = "FW90_DESCRIZIONE";
            public const string FlgAttivo = "FW90_FLGATTIVO";
            public const string Idproceduratp = "FW90_IDPROCEDURATP";
            public const string Idservizio = "FW90_IDSERVIZIO";
            public const string Idwfo = "FW90_IDWFO";
            public const string IndModavvio = "FW90_INDMODAVVIO";
            public const string Ipdispatcher = "FW90_IPDISPATCHER";
            public const string Nummsgdaproc = "FW90_NUMMSGDAPROC";
            public const string Pwd = "FW90_PWD";
            public const string Pwdauth = "FW90_PWDAUTH";
            public const string Raggruppamento = "FW90_RAGGRUPPAMENTO";
            public const string Sigla = "FW90_SIGLA";
            public const string Sqldatabase = "FW90_SQLDATABASE";
            public const string Sqlserver = "FW90_SQLSERVER";
            public const string Url = "FW90_URL";
            public const string Urlserviziowfo = "FW90_URLSERVIZIOWFO";
            public const string Userauth = "FW90_USERAUTH";
            public const string Username = "FW90_USERNAME";
            public const string Vocemenu = "FW90_VOCEMENU";
        }

        /// <summary>
        /// Entity and entity-set names, plus the property names passed to OnPropertyChanging and
        /// OnPropertyChanged by each setter.
        /// </summary>
        public static class Informations {
            public const string EntityName = "PolyedroWSFW";
            public const string EntitySetName = "PolyedroWSFWSet";
            public const string Descrizione = "Descrizione";
            public const string FlgAttivo = "FlgAttivo";
            public const string Idproceduratp = "Idproceduratp";
            public const string Idservizio = "Idservizio";
            public const string Idwfo = "Idwfo";
            public const string IndModavvio = "IndModavvio";
            public const string Ipdispatcher = "Ipdispatcher";
            public const string Nummsgdaproc = "Nummsgdaproc";
            public const string Pwd = "Pwd";
            public const string Pwdauth = "Pwdauth";
            public const string Raggruppamento = "Raggruppamento";
            public const string Sigla = "Sigla";
            public const string Sqldatabase = "Sqldatabase";
            public const string Sqlserver = "Sqlserver";
            public const string Url = "Url";
            public const string Urlserviziowfo = "Urlserviziowfo";
            public const string Userauth = "Userauth";
            public const string Username = "Username";
            public const string Vocemenu = "Vocemenu";
        }
    }

    #region Metadata

    public partial class PolyedroWSFW: BaseEntity, IEntityWithTypedKey<PolyedroWSFW.PolyedroWSFWKey> {
        /// <summary>
        /// Backing fields for the properties below. _idservizio here belongs to the entity and is
        /// separate from the key's own field.
        /// </summary>
        private string _descrizione;
        private byte _flgAttivo;
        private System.Nullable<System.Int32> _idproceduratp;
        private System.Int16 _idservizio;
        private System.Nullable<System.Int32> _idwfo;
        private byte _indModavvio;
        private string _ipdispatcher;
        private System.Nullable<System.Int16> _nummsgdaproc;
        private string _pwd;
        private string _pwdauth;
        private string _raggruppamento;
        private string _sigla;
        private string _sqldatabase;
        private string _sqlserver;
        private string _url;
        private string _urlserviziowfo;
        private string _userauth;
        private string _username;
        private string _vocemenu;

        /// <summary>
        /// Shared by every instance. Only EncryptPassword uses it, to log encryption failures.
        /// </summary>
        private static readonly SolraDex.AlyCE.Shared.Diagnostics.ILogManager Logger;

        /// <summary>
        /// Runs once before first use of the type. It sets Logger and registers
        /// PolyedroWSFW_Validations as metadata for PolyedroWSFW, so that attributes declared there
        /// are visible through TypeDescriptor.
        /// </summary>
        static PolyedroWSFW() {
            Logger = FrameworkServices.Logger;
            TypeDescriptor.AddProviderTransparent(
                new AssociatedMetadataTypeTypeDescriptionProvider(typeof(PolyedroWSFW), typeof(PolyedroWSFW_Validations)),
                typeof(PolyedroWSFW));
        }

        /// <summary>
        /// Every setter follows one pattern: if the new value equals the stored one by
        /// object.Equals, nothing happens. Otherwise OnPropertyChanging, the store and
        /// OnPropertyChanged run in that order, each with the Informations name.
        /// </summary>
        [DataMember]
        [MaxTextLength(256)]
        [Mandatory]
        public string Descrizione {
            get { return _descrizione;}
            set {
                if (!object.Equals(value, _descrizione)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Descrizione);
                    _descrizione = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Descrizione);
                }
            }
        }

        [DataMember]
        [Mandatory]
        [Flag]
        public byte FlgAttivo {
            get { return _flgAttivo;}
            set {
                if (!object.Equals(value, _flgAttivo)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.FlgAttivo);
                    _flgAttivo = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.FlgAttivo);
                }
            }
        }

        [WellFormedNumber(10, 0)]
        [DataMember]
        public System.Nullable<System.Int32> Idproceduratp {
            get { return _idproceduratp;}
            set {
                if (!object.Equals(value, _idproceduratp)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Idproceduratp);
                    _idproceduratp = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Idproceduratp);
                }
            }
        }

        /// <summary>
        /// This is the value a bound PolyedroWSFWKey reads and writes, so changing it changes
        /// CurrentKey.Idservizio and the validation branch taken.
        /// </summary>
        [DataMember]
        [Mandatory]
        [RangeOfValues(RangeName = "PolyedroWSTypeFW")]
        public System.Int16 Idservizio {
            get { return _idservizio;}
            set {
                if (!object.Equals(value, _idservizio)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Idservizio);
                    _idservizio = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Idservizio);
                }
            }
        }

        [WellFormedNumber(10, 0)]
        [DataMember]
        public System.Nullable<System.Int32> Idwfo {
            get { return _idwfo;}
            set {
                if (!object.Equals(value, _idwfo)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Idwfo);
                    _idwfo = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Idwfo);
                }
            }
        }

        [DataMember]
        [Mandatory]
        public byte IndModavvio {
            get { return _indModavvio;}
            set {
                if (!object.Equals(value, _indModavvio)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.IndModavvio);
                    _indModavvio = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.IndModavvio);
                }
            }
        }

        [DataMember]
        [MaxTextLength(256)]
        public string Ipdispatcher {
            get { return _ipdispatcher;}
            set {
                if (!object.Equals(value, _ipdispatcher)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Ipdispatcher);
                    _ipdispatcher = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Ipdispatcher);
                }
            }
        }

        /// <summary>
        /// Nullable values are compared boxed by object.Equals, so setting null over null raises no
        /// events.
        /// </summary>
        [DataMember]
        public System.Nullable<System.Int16> Nummsgdaproc {
            get { return _nummsgdaproc;}
            set {
                if (!object.Equals(value, _nummsgdaproc)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Nummsgdaproc);
                    _nummsgdaproc = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Nummsgdaproc);
                }
            }
        }

        /// <summary>
        /// The equality check compares the incoming plain value with the stored encrypted one.
        /// Assigning the same plain password again therefore differs and raises both events again,
        /// while assigning back the stored value is a no-op.
        /// </summary>
        [DataMember]
        [MaxTextLength(256)]
        public string Pwd {
            get { return _pwd;}
            set {
                if (!object.Equals(value, _pwd)) {
                    // OnPropertyChanging is raised before encryption, so handlers run before the
                    // incoming value has been converted.
                    OnPropertyChanging(PolyedroWSFW.Informations.Pwd);
                    //pre-set: cripta la password
                    PreSet_Pwd(ref value);
                    // Stores the converted value: encrypted, unchanged if it carries the prefix or
                    // is null or empty, or empty if encryption failed.
                    _pwd = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Pwd);
                }
            }
        }

        /// <summary>
        /// Behaves like Pwd: the value goes through PreSet_Pwdauth before it is stored, and for id
        /// 4 an empty or null result fails validation.
        /// </summary>
        [DataMember]
        [MaxTextLength(255)]
        public string Pwdauth {
            get { return _pwdauth;}
            set {
                if (!object.Equals(value, _pwdauth)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Pwdauth);
                    //pre-set: cripta la password
                    PreSet_Pwdauth(ref value);
                    _pwdauth = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Pwdauth);
                }
            }
        }

        [DataMember]
        [MaxTextLength(64)]
        public string Raggruppamento {
            get { return _raggruppamento;}
            set {
                if (!object.Equals(value, _raggruppamento)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Raggruppamento);
                    _raggruppamento = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Raggruppamento);
                }
            }
        }

        [DataMember]
        [MaxTextLength(2)]
        public string Sigla {
            get { return _sigla;}
            set {
                if (!object.Equals(value, _sigla)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Sigla);
                    _sigla = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Sigla);
                }
            }
        }

        [DataMember]
        [MaxTextLength(64)]
        public string Sqldatabase {
            get { return _sqldatabase;}
            set {
                if (!object.Equals(value, _sqldatabase)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Sqldatabase);
                    _sqldatabase = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Sqldatabase);
                }
            }
        }

        [DataMember]
        [MaxTextLength(64)]
        public string Sqlserver {
            get { return _sqlserver;}
            set {
                if (!object.Equals(value, _sqlserver)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Sqlserver);
                    _sqlserver = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Sqlserver);
                }
            }
        }

        /// <summary>
        /// Required by validation for both ids 1 and 4.
        /// </summary>
        [DataMember]
        [MaxTextLength(256)]
        public string Url {
            get { return _url;}
            set {
                if (!object.Equals(value, _url)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Url);
                    _url = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Url);
                }
            }
        }

        [DataMember]
        [MaxTextLength(255)]
        public string Urlserviziowfo {
            get { return _urlserviziowfo;}
            set {
                if (!object.Equals(value, _urlserviziowfo)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Urlserviziowfo);
                    _urlserviziowfo = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Urlserviziowfo);
                }
            }
        }

        [DataMember]
        [MaxTextLength(255)]
        public string Userauth {
            get { return _userauth;}
            set {
                if (!object.Equals(value, _userauth)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Userauth);
                    _userauth = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Userauth);
                }
            }
        }

        /// <summary>
        /// For id 1, validation rejects an empty Username but not a null one.
        /// </summary>
        [DataMember]
        [MaxTextLength(256)]
        public string Username {
            get { return _username;}
            set {
                if (!object.Equals(value, _username)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Username);
                    _username = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Username);
                }
            }
        }

        [DataMember]
        [MaxTextLength(64)]
        public string Vocemenu {
            get { return _vocemenu;}
            set {
                if (!object.Equals(value, _vocemenu)) {
                    OnPropertyChanging(PolyedroWSFW.Informations.Vocemenu);
                    _vocemenu = value;
                    OnPropertyChanged(PolyedroWSFW.Informations.Vocemenu);
                }
            }
        }

    }
    #endregion

}
