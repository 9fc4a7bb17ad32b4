/*
 * Defines a Thrift exception struct with a string code (ID 1) and message (ID 2) that can be
 * thrown and also written to or read from a Thrift protocol. Its property setters raise Isset
 * flags, and Write sends only flagged non-null fields followed by the Stop marker. Read takes
 * fields by ID and type until Stop and skips the rest.
 */
namespace com.solradex.upload.thrift {
    [System.Serializable]
    public class ValidationException : Thrift.TException, Thrift.Protocol.TBase, Thrift.Protocol.TAbstractBase {
        private string _code;

        private string _message;
        public ValidationException.Isset __isset;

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
        /// Declared without override, so it hides the inherited exception Message; a read through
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

        public ValidationException() {
        }

        /// <summary>
        /// Nothing is cleared before reading, so a field missing from the stream keeps its prior
        /// value and flag.
        /// </summary>
        public void Read(Thrift.Protocol.TProtocol iprot) {
            // The finally block lowers the depth counter even if a read throws.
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
            }
            finally {
                iprot.DecrementRecursionDepth();
            }
        }

        /// <summary>
        /// Setting a property to null raises its flag but still keeps that field off the wire.
        /// </summary>
        public void Write(Thrift.Protocol.TProtocol oprot) {
            oprot.IncrementRecursionDepth();
            try {
                Thrift.Protocol.TStruct struc = new Thrift.Protocol.TStruct("ValidationException");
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
            }
            finally {
                oprot.DecrementRecursionDepth();
            }
        }

        /// <summary>
        /// Example: Code "E1" with Message never set gives ValidationException(Code: E1). This
        /// override also replaces the exception's usual message-and-stack-trace text.
        /// </summary>
        public override string ToString() {
            System.Text.StringBuilder stringBuilder = new System.Text.StringBuilder("ValidationException(");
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

        /// <summary>
        /// A value type, so both flags start false on a new instance.
        /// </summary>
        [System.Serializable]
        public struct Isset {
            public bool code;

            public bool message;
        }
    }
}
