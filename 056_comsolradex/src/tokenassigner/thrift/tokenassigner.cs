/*
 * Defines four Thrift structs: a token request, two forms of its response, and an error. Each can
 * write itself to a Thrift protocol stream and rebuild itself from one. Every property setter
 * raises a matching flag in the nested Isset struct, and Write emits a field only when that flag
 * is raised (and, for strings and structs, the value is non-null), so the flags decide what goes
 * on the wire. Read walks fields until the Stop marker, matches them by numeric ID and declared
 * type, and skips anything else. GenericError also derives from TException, so it can be thrown as
 * well as serialized.
 */
namespace com.solradex.tokenassigner.thrift {
    /// <summary>
    /// Request payload. Field 1 is a nested Utente struct and field 2 is a string; a peer matches
    /// on these numeric IDs and types, not on the property names.
    /// </summary>
    [System.Serializable]
    public class GeneraToken : Thrift.Protocol.TBase, Thrift.Protocol.TAbstractBase {
        private Utente _utente;

        private string _codicePersonalizzazione;
        /// <summary>
        /// Public presence flags. A default instance has both flags false, so Write then emits an
        /// empty struct. Raising a flag by hand without a value, or clearing it after a set,
        /// changes what Write sends without touching the stored value.
        /// </summary>
        public GeneraToken.Isset __isset;

        public Utente Utente {
            get {
                return this._utente;
            }
            // Assigning any value, null included, raises the flag, but Write still leaves the
            // field out while the value is null.
            set {
                this.__isset.utente = true;
                this._utente = value;
            }
        }

        public string CodicePersonalizzazione {
            get {
                return this._codicePersonalizzazione;
            }
            set {
                this.__isset.codicePersonalizzazione = true;
                this._codicePersonalizzazione = value;
            }
        }

        public GeneraToken() {
        }

        /// <summary>
        /// Fills this instance from iprot. Nothing is cleared first, so fields absent from the
        /// stream keep whatever value and flag the instance already had; reuse an instance only
        /// with that in mind.
        /// </summary>
        public void Read(Thrift.Protocol.TProtocol iprot) {
            // The finally block lowers the depth counter even when a read throws, so a failed read
            // does not leave the protocol's nesting count raised.
            iprot.IncrementRecursionDepth();
            try {
                iprot.ReadStructBegin();
                // Reads field headers one by one; only a Stop-typed header ends the loop.
                while (true) {
                    Thrift.Protocol.TField tField = iprot.ReadFieldBegin();
                    if (tField.Type == Thrift.Protocol.TType.Stop) {
                        break;
                    }

                    switch (tField.ID) {
                        case 1:
                            // A field with ID 1 but a type other than Struct is skipped rather
                            // than read, leaving Utente and its flag unchanged.
                            if (tField.Type == Thrift.Protocol.TType.Struct) {
                                // A fresh Utente is built for each occurrence, so a repeated field
                                // 1 replaces the earlier one. The nested struct reads its own
                                // fields through the same protocol, one recursion level deeper.
                                this.Utente = new Utente();
                                this.Utente.Read(iprot);
                            }
                            else {
                                Thrift.Protocol.TProtocolUtil.Skip(iprot, tField.Type);
                            }

                            break;
                        case 2:
                            // Only a String-typed field 2 is accepted; any other type is skipped
                            // and CodicePersonalizzazione keeps its prior value.
                            if (tField.Type == Thrift.Protocol.TType.String) {
                                this.CodicePersonalizzazione = iprot.ReadString();
                            }
                            else {
                                Thrift.Protocol.TProtocolUtil.Skip(iprot, tField.Type);
                            }

                            break;
                        // Unknown IDs are skipped whole according to their type, so payloads
                        // carrying extra fields still read.
                        default:
                            Thrift.Protocol.TProtocolUtil.Skip(iprot, tField.Type);
                            break;
                    }

                    // Pairs with ReadFieldBegin for every field, skipped ones included.
                    iprot.ReadFieldEnd();
                }

                iprot.ReadStructEnd();
            } finally {
                iprot.DecrementRecursionDepth();
            }
        }

        /// <summary>
        /// Writes the struct header, then each field whose flag is raised and whose value is
        /// non-null, then the Stop marker and struct end. A reader relies on that Stop marker to
        /// end its field loop.
        /// </summary>
        public void Write(Thrift.Protocol.TProtocol oprot) {
            oprot.IncrementRecursionDepth();
            try {
                Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("GeneraToken");
                oprot.WriteStructBegin(struc);
                // One TField instance is reused for every field. Each block sets Name, Type and ID
                // before WriteFieldBegin, so any added field must set all three as well.
                Thrift.Protocol.TField field = new Thrift.Protocol.TField();
                if (this.Utente != null && this.__isset.utente) {
                    field.Name = "utente";
                    field.Type = Thrift.Protocol.TType.Struct;
                    field.ID = 1;
                    oprot.WriteFieldBegin(field);
                    // The nested struct writes itself between this field's begin and end calls.
                    this.Utente.Write(oprot);
                    oprot.WriteFieldEnd();
                }
                if (this.CodicePersonalizzazione != null && this.__isset.codicePersonalizzazione) {
                    field.Name = "codicePersonalizzazione";
                    field.Type = Thrift.Protocol.TType.String;
                    field.ID = 2;
                    oprot.WriteFieldBegin(field);
                    oprot.WriteString(this.CodicePersonalizzazione);
                    oprot.WriteFieldEnd();
                }
                oprot.WriteFieldStop();
                oprot.WriteStructEnd();
            } finally {
                oprot.DecrementRecursionDepth();
            }
        }

        /// <summary>
        /// Lists only the fields Write would send. The flag stays true until the first entry is
        /// written, so a separator appears only between entries. For example, with only
        /// CodicePersonalizzazione set to "X", the result is GeneraToken(CodicePersonalizzazione:
        /// X).
        /// </summary>
        public override string ToString() {
            System.Text.StringBuilder stringBuilder = new System.Text.StringBuilder("GeneraToken(");
            bool flag = true;
            if (this.Utente != null && this.__isset.utente) {
                if (!flag) {
                    stringBuilder.Append(", ");
                }
                flag = false;
                stringBuilder.Append("Utente: ");
                stringBuilder.Append((this.Utente == null) ? "<null>" : this.Utente.ToString());
            }
            if (this.CodicePersonalizzazione != null && this.__isset.codicePersonalizzazione) {
                if (!flag) {
                    stringBuilder.Append(", ");
                }
                flag = false;
                stringBuilder.Append("CodicePersonalizzazione: ");
                stringBuilder.Append(this.CodicePersonalizzazione);
            }
            stringBuilder.Append(")");
            return stringBuilder.ToString();
        }

        /// <summary>
        /// A value type, so a new GeneraToken starts with every flag false without any constructor
        /// work.
        /// </summary>
        [System.Serializable]
        public struct Isset {
            public bool utente;

            public bool codicePersonalizzazione;
        }
    }

    /// <summary>
    /// Response carrying token (ID 1, string), url (ID 2, string) and timestamp (ID 3, 64-bit
    /// integer).
    /// </summary>
    [System.Serializable]
    public class GeneraTokenResponse : Thrift.Protocol.TBase, Thrift.Protocol.TAbstractBase {
        private string _token;

        private string _url;

        /// <summary>
        /// As a long, Timestamp cannot be null, so its presence rests on the flag alone; it reads 0
        /// until set or read.
        /// </summary>
        private long _timestamp;
        public GeneraTokenResponse.Isset __isset;

        public string Token {
            get {
                return this._token;
            }
            set {
                this.__isset.token = true;
                this._token = value;
            }
        }

        public string Url {
            get {
                return this._url;
            }
            set {
                this.__isset.url = true;
                this._url = value;
            }
        }

        public long Timestamp {
            get {
                return this._timestamp;
            }
            set {
                this.__isset.timestamp = true;
                this._timestamp = value;
            }
        }

        public GeneraTokenResponse() {
        }

        /// <summary>
        /// Follows the same read rules as GeneraToken: fields are matched by ID and type, anything
        /// else is skipped, and fields absent from the stream keep their prior values.
        /// </summary>
        public void Read(Thrift.Protocol.TProtocol iprot) {
            iprot.IncrementRecursionDepth();
            try {
                iprot.ReadStructBegin();
                while (true) {
                    Thrift.Protocol.TField tField = iprot.ReadFieldBegin();
                    if (tField.Type == Thrift.Protocol.TType.Stop) {
                        break;
                    }

                    switch (tField.ID) {
                        case 1:
                            if (tField.Type == Thrift.Protocol.TType.String) {
                                this.Token = iprot.ReadString();
                            }
                            else {
                                Thrift.Protocol.TProtocolUtil.Skip(iprot, tField.Type);
                            }

                            break;
                        case 2:
                            if (tField.Type == Thrift.Protocol.TType.String) {
                                this.Url = iprot.ReadString();
                            }
                            else {
                                Thrift.Protocol.TProtocolUtil.Skip(iprot, tField.Type);
                            }
                            break;
                        case 3:
                            // Timestamp is taken only when the field is typed I64. A
                            // GeneraTokenResponseBasic payload puts its timestamp at ID 2, where
                            // this reader expects a string, so that value would be skipped here.
                            if (tField.Type == Thrift.Protocol.TType.I64) {
                                this.Timestamp = iprot.ReadI64();
                            }
                            else {
                                Thrift.Protocol.TProtocolUtil.Skip(iprot, tField.Type);
                            }

                            break;
                        default:
                            Thrift.Protocol.TProtocolUtil.Skip(iprot, tField.Type);
                            break;
                    }
                    iprot.ReadFieldEnd();
                }
                iprot.ReadStructEnd();
            } finally {
                iprot.DecrementRecursionDepth();
            }
        }

        /// <summary>
        /// Token and Url are written only when both flagged and non-null, and Timestamp only when
        /// flagged.
        /// </summary>
        public void Write(Thrift.Protocol.TProtocol oprot) {
            oprot.IncrementRecursionDepth();
            try {
                Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("GeneraTokenResponse");
                oprot.WriteStructBegin(struc);
                Thrift.Protocol.TField field = new Thrift.Protocol.TField();
                if (this.Token != null && this.__isset.token) {
                    field.Name = "token";
                    field.Type = Thrift.Protocol.TType.String;
                    field.ID = 1;
                    oprot.WriteFieldBegin(field);
                    oprot.WriteString(this.Token);
                    oprot.WriteFieldEnd();
                }
                if (this.Url != null && this.__isset.url) {
                    field.Name = "url";
                    field.Type = Thrift.Protocol.TType.String;
                    field.ID = 2;
                    oprot.WriteFieldBegin(field);
                    oprot.WriteString(this.Url);
                    oprot.WriteFieldEnd();
                }
                // Only the flag is checked, so an explicit Timestamp = 0 is written as an I64
                // zero, while a never-set Timestamp is left out entirely.
                if (this.__isset.timestamp) {
                    field.Name = "timestamp";
                    field.Type = Thrift.Protocol.TType.I64;
                    field.ID = 3;
                    oprot.WriteFieldBegin(field);
                    oprot.WriteI64(this.Timestamp);
                    oprot.WriteFieldEnd();
                }
                oprot.WriteFieldStop();
                oprot.WriteStructEnd();
            } finally {
                oprot.DecrementRecursionDepth();
            }
        }

        /// <summary>
        /// Example: Token "abc", Url never set and Timestamp 5 give GeneraTokenResponse(Token: abc,
        /// Timestamp: 5). The unset Url adds neither an entry nor a separator.
        /// </summary>
        public override string ToString() {
            System.Text.StringBuilder stringBuilder = new System.Text.StringBuilder("GeneraTokenResponse(");
            bool flag = true;
            if (this.Token != null && this.__isset.token) {
                if (!flag) {
                    stringBuilder.Append(", ");
                }

                flag = false;
                stringBuilder.Append("Token: ");
                stringBuilder.Append(this.Token);
            }
            if (this.Url != null && this.__isset.url) {
                if (!flag) {
                    stringBuilder.Append(", ");
                }

                flag = false;
                stringBuilder.Append("Url: ");
                stringBuilder.Append(this.Url);
            }
            if (this.__isset.timestamp) {
                if (!flag) {
                    stringBuilder.Append(", ");
                }

                flag = false;
                stringBuilder.Append("Timestamp: ");
                stringBuilder.Append(this.Timestamp);
            }
            stringBuilder.Append(")");
            return stringBuilder.ToString();
        }

        [System.Serializable]
        public struct Isset {
            public bool token;

            public bool url;

            public bool timestamp;
        }
    }

    /// <summary>
    /// Same as GeneraTokenResponse without url, but timestamp moves to ID 2, so the two types share
    /// a wire layout only for field 1.
    /// </summary>
    [System.Serializable]
    public class GeneraTokenResponseBasic : Thrift.Protocol.TBase, Thrift.Protocol.TAbstractBase {
        private string _token;

        private long _timestamp;
        public GeneraTokenResponseBasic.Isset __isset;

        public string Token {
            get {
                return this._token;
            }
            set {
                this.__isset.token = true;
                this._token = value;
            }
        }

        public long Timestamp {
            get {
                return this._timestamp;
            }
            set {
                this.__isset.timestamp = true;
                this._timestamp = value;
            }
        }

        public GeneraTokenResponseBasic() {
        }

        /// <summary>
        /// Accepts a string token at ID 1 and an I64 timestamp at ID 2; anything else is skipped.
        /// </summary>
        public void Read(Thrift.Protocol.TProtocol iprot) {
            iprot.IncrementRecursionDepth();
            try {
                iprot.ReadStructBegin();
                while (true) {
                    Thrift.Protocol.TField tField = iprot.ReadFieldBegin();
                    if (tField.Type == Thrift.Protocol.TType.Stop) {
                        break;
                    }

                    switch (tField.ID) {
                        case 1:
                            if (tField.Type == Thrift.Protocol.TType.String) {
                                this.Token = iprot.ReadString();
                            }
                            else {
                                Thrift.Protocol.TProtocolUtil.Skip(iprot, tField.Type);
                            }

                            break;
                        case 2:
                            // Reading a GeneraTokenResponse stream with this type would skip its
                            // string url at ID 2 as mistyped and its timestamp at ID 3 as unknown,
                            // leaving Timestamp unset.
                            if (tField.Type == Thrift.Protocol.TType.I64) {
                                this.Timestamp = iprot.ReadI64();
                            }
                            else {
                                Thrift.Protocol.TProtocolUtil.Skip(iprot, tField.Type);
                            }

                            break;
                        default:
                            Thrift.Protocol.TProtocolUtil.Skip(iprot, tField.Type);
                            break;
                    }

                    iprot.ReadFieldEnd();
                }
                iprot.ReadStructEnd();
            } finally {
                iprot.DecrementRecursionDepth();
            }
        }

        /// <summary>
        /// Emits token only when flagged and non-null, then timestamp whenever flagged, then the
        /// Stop marker.
        /// </summary>
        public void Write(Thrift.Protocol.TProtocol oprot) {
            oprot.IncrementRecursionDepth();
            try {
                Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("GeneraTokenResponseBasic");
                oprot.WriteStructBegin(struc);
                Thrift.Protocol.TField field = new Thrift.Protocol.TField();
                if (this.Token != null && this.__isset.token) {
                    field.Name = "token";
                    field.Type = Thrift.Protocol.TType.String;
                    field.ID = 1;
                    oprot.WriteFieldBegin(field);
                    oprot.WriteString(this.Token);
                    oprot.WriteFieldEnd();
                }
                // As in GeneraTokenResponse, the flag alone decides, so a timestamp explicitly set
                // to zero is still written.
                if (this.__isset.timestamp) {
                    field.Name = "timestamp";
                    field.Type = Thrift.Protocol.TType.I64;
                    field.ID = 2;
                    oprot.WriteFieldBegin(field);
                    oprot.WriteI64(this.Timestamp);
                    oprot.WriteFieldEnd();
                }
                oprot.WriteFieldStop();
                oprot.WriteStructEnd();
            } finally {
                oprot.DecrementRecursionDepth();
            }
        }

        /// <summary>
        /// Example: Token null but flagged and Timestamp 7 gives
        /// GeneraTokenResponseBasic(Timestamp: 7), because the null token is left out despite its
        /// flag.
        /// </summary>
        public override string ToString() {
            System.Text.StringBuilder stringBuilder = new System.Text.StringBuilder("GeneraTokenResponseBasic(");
            bool flag = true;
            if (this.Token != null && this.__isset.token) {
                if (!flag) {
                    stringBuilder.Append(", ");
                }

                flag = false;
                stringBuilder.Append("Token: ");
                stringBuilder.Append(this.Token);
            }
            if (this.__isset.timestamp) {
                if (!flag) {
                    stringBuilder.Append(", ");
                }

                flag = false;
                stringBuilder.Append("Timestamp: ");
                stringBuilder.Append(this.Timestamp);
            }
            stringBuilder.Append(")");
            return stringBuilder.ToString();
        }

        [System.Serializable]
        public struct Isset {
            public bool token;

            public bool timestamp;
        }
    }

    /// <summary>
    /// Error struct with a string code (ID 1) and message (ID 2). Deriving from TException lets it
    /// be thrown, while Read and Write move its two fields like any other struct here.
    /// </summary>
    [System.Serializable]
    public class GenericError : Thrift.TException, Thrift.Protocol.TBase, Thrift.Protocol.TAbstractBase {
        private string _code;

        private string _message;
        public GenericError.Isset __isset;

        public string Code {
            get {
                return this._code;
            }
            set {
                this.__isset.code = true;
                this._code = value;
            }
        }

        /// <summary>
        /// Declared without override, so it hides the inherited exception Message. A read through
        /// an Exception-typed reference does not see this field.
        /// </summary>
        public string Message {
            get {
                return this._message;
            }
            set {
                this.__isset.message = true;
                this._message = value;
            }
        }

        public GenericError() {
        }

        /// <summary>
        /// Same read rules as the structs above: mismatched types and unknown IDs are skipped, and
        /// absent fields keep their prior values.
        /// </summary>
        public void Read(Thrift.Protocol.TProtocol iprot) {
            iprot.IncrementRecursionDepth();
            try {
                iprot.ReadStructBegin();
                while (true) {
                    Thrift.Protocol.TField tField = iprot.ReadFieldBegin();
                    if (tField.Type == Thrift.Protocol.TType.Stop) {
                        break;
                    }

                    switch (tField.ID) {
                        case 1:
                            if (tField.Type == Thrift.Protocol.TType.String) {
                                this.Code = iprot.ReadString();
                            }
                            else {
                                Thrift.Protocol.TProtocolUtil.Skip(iprot, tField.Type);
                            }

                            break;
                        case 2:
                            if (tField.Type == Thrift.Protocol.TType.String) {
                                this.Message = iprot.ReadString();
                            }
                            else {
                                Thrift.Protocol.TProtocolUtil.Skip(iprot, tField.Type);
                            }

                            break;
                        default:
                            Thrift.Protocol.TProtocolUtil.Skip(iprot, tField.Type);
                            break;
                    }

                    iprot.ReadFieldEnd();
                }
                iprot.ReadStructEnd();
            } finally {
                iprot.DecrementRecursionDepth();
            }
        }

        /// <summary>
        /// Only the fields set through the properties are serialized; none of the exception's own
        /// state, such as its stack trace, goes on the wire.
        /// </summary>
        public void Write(Thrift.Protocol.TProtocol oprot) {
            oprot.IncrementRecursionDepth();
            try {
                Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("GenericError");
                oprot.WriteStructBegin(struc);
                Thrift.Protocol.TField field = new Thrift.Protocol.TField();
                if (this.Code != null && this.__isset.code) {
                    field.Name = "code";
                    field.Type = Thrift.Protocol.TType.String;
                    field.ID = 1;
                    oprot.WriteFieldBegin(field);
                    oprot.WriteString(this.Code);
                    oprot.WriteFieldEnd();
                }
                if (this.Message != null && this.__isset.message) {
                    field.Name = "message";
                    field.Type = Thrift.Protocol.TType.String;
                    field.ID = 2;
                    oprot.WriteFieldBegin(field);
                    oprot.WriteString(this.Message);
                    oprot.WriteFieldEnd();
                }
                oprot.WriteFieldStop();
                oprot.WriteStructEnd();
            } finally {
                oprot.DecrementRecursionDepth();
            }
        }

        /// <summary>
        /// Also replaces the exception's ToString, so logging the exception shows only
        /// GenericError(Code: ..., Message: ...), with flagged non-null fields, instead of the
        /// usual message and stack trace.
        /// </summary>
        public override string ToString() {
            System.Text.StringBuilder stringBuilder = new System.Text.StringBuilder("GenericError(");
            bool flag = true;
            if (this.Code != null && this.__isset.code) {
                if (!flag) {
                    stringBuilder.Append(", ");
                }

                flag = false;
                stringBuilder.Append("Code: ");
                stringBuilder.Append(this.Code);
            }
            if (this.Message != null && this.__isset.message) {
                if (!flag) {
                    stringBuilder.Append(", ");
                }

                flag = false;
                stringBuilder.Append("Message: ");
                stringBuilder.Append(this.Message);
            }
            stringBuilder.Append(")");
            return stringBuilder.ToString();
        }

        [System.Serializable]
        public struct Isset {
            public bool code;

            public bool message;
        }
    }
}
