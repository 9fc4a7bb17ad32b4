namespace BRANOVIK.UserAuthentication {
    using System.Runtime.Serialization;
    using System;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="TicketOutputDC", Namespace="http://www.solradex.com/FE/Passiva/2015/03")]
    internal class TicketOutputDC : BRANOVIK.UserAuthentication.BaseOutputDataContract {
        
        private string ClientIPAddressField;
        
        private string TicketField;
        
        /// <remarks/>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string ClientIPAddress {
            get {
                return this.ClientIPAddressField;
            }
            set {
                if ((object.ReferenceEquals(this.ClientIPAddressField, value) != true)) {
                    this.ClientIPAddressField = value;
                    this.RaisePropertyChanged("ClientIPAddress");
                }
            }
        }
        
        /// <remarks/>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string Ticket {
            get {
                return this.TicketField;
            }
            set {
                if ((object.ReferenceEquals(this.TicketField, value) != true)) {
                    this.TicketField = value;
                    this.RaisePropertyChanged("Ticket");
                }
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="AuthenticationOutputDC", Namespace="http://www.solradex.com/FE/Passiva/2015/03")]
    internal class AuthenticationOutputDC : BRANOVIK.UserAuthentication.BaseOutputDataContract {
        
        private UserIdentityDC UserIdentityField;
        
        /// <remarks/>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal UserIdentityDC UserIdentity {
            get {
                return this.UserIdentityField;
            }
            set {
                if ((object.ReferenceEquals(this.UserIdentityField, value) != true)) {
                    this.UserIdentityField = value;
                    this.RaisePropertyChanged("UserIdentity");
                }
            }
        }
    }
    /// <remarks/>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    internal class UserAuthenticationClient : System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>, BRANOVIK.UserAuthentication.IUserAuthentication {
        
        private System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.BeginOperationDelegate onBeginBasicAuthenticationDelegate;
        
        private System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.EndOperationDelegate onEndBasicAuthenticationDelegate;
        
        private System.Threading.SendOrPostCallback onBasicAuthenticationCompletedDelegate;
        
        private System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.BeginOperationDelegate onBeginGetTicketDelegate;
        
        private System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.EndOperationDelegate onEndGetTicketDelegate;
        
        private System.Threading.SendOrPostCallback onGetTicketCompletedDelegate;
        
        private System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.BeginOperationDelegate onBeginDigestAuthenticationDelegate;
        
        private System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.EndOperationDelegate onEndDigestAuthenticationDelegate;
        
        private System.Threading.SendOrPostCallback onDigestAuthenticationCompletedDelegate;
        
        /// <remarks/>
        public event System.EventHandler<BRANOVIK.UserAuthentication.BasicAuthenticationCompletedEventArgs> BasicAuthenticationCompleted;
        
        /// <remarks/>
        public event System.EventHandler<BRANOVIK.UserAuthentication.GetTicketCompletedEventArgs> GetTicketCompleted;
        
        /// <remarks/>
        public event System.EventHandler<BRANOVIK.UserAuthentication.DigestAuthenticationCompletedEventArgs> DigestAuthenticationCompleted;

        /// <remarks/>
        public UserAuthenticationClient() {
        }
        
        /// <remarks/>
        public UserAuthenticationClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        /// <remarks/>
        public UserAuthenticationClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        /// <remarks/>
        public UserAuthenticationClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        /// <remarks/>
        public UserAuthenticationClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }

        /// <remarks/>
        public BRANOVIK.UserAuthentication.AuthenticationOutputDC BasicAuthentication(BRANOVIK.UserAuthentication.BasicAuthenticationInputDC BasicAuthentication1) {
            return base.Channel.BasicAuthentication(BasicAuthentication1);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginBasicAuthentication(BRANOVIK.UserAuthentication.BasicAuthenticationInputDC BasicAuthentication, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginBasicAuthentication(BasicAuthentication, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public BRANOVIK.UserAuthentication.AuthenticationOutputDC EndBasicAuthentication(System.IAsyncResult result) {
            return base.Channel.EndBasicAuthentication(result);
        }
        
        private System.IAsyncResult OnBeginBasicAuthentication(object[] inValues, System.AsyncCallback callback, object asyncState) {
            BRANOVIK.UserAuthentication.BasicAuthenticationInputDC BasicAuthentication = ((BRANOVIK.UserAuthentication.BasicAuthenticationInputDC)(inValues[0]));
            return this.BeginBasicAuthentication(BasicAuthentication, callback, asyncState);
        }
        
        private object[] OnEndBasicAuthentication(System.IAsyncResult result) {
            BRANOVIK.UserAuthentication.AuthenticationOutputDC retVal = this.EndBasicAuthentication(result);
            return new object[] {
                    retVal};
        }
        
        private void OnBasicAuthenticationCompleted(object state) {
            if ((this.BasicAuthenticationCompleted != null)) {
                System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.InvokeAsyncCompletedEventArgs)(state));
                this.BasicAuthenticationCompleted(this, new BRANOVIK.UserAuthentication.BasicAuthenticationCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void BasicAuthenticationAsync(BRANOVIK.UserAuthentication.BasicAuthenticationInputDC BasicAuthentication) {
            this.BasicAuthenticationAsync(BasicAuthentication, null);
        }
        
        /// <remarks/>
        public void BasicAuthenticationAsync(BRANOVIK.UserAuthentication.BasicAuthenticationInputDC BasicAuthentication, object userState) {
            if ((this.onBeginBasicAuthenticationDelegate == null)) {
                this.onBeginBasicAuthenticationDelegate = new System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.BeginOperationDelegate(this.OnBeginBasicAuthentication);
            }
            if ((this.onEndBasicAuthenticationDelegate == null)) {
                this.onEndBasicAuthenticationDelegate = new System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.EndOperationDelegate(this.OnEndBasicAuthentication);
            }
            if ((this.onBasicAuthenticationCompletedDelegate == null)) {
                this.onBasicAuthenticationCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnBasicAuthenticationCompleted);
            }
            base.InvokeAsync(this.onBeginBasicAuthenticationDelegate, new object[] {
                        BasicAuthentication}, this.onEndBasicAuthenticationDelegate, this.onBasicAuthenticationCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public BRANOVIK.UserAuthentication.TicketOutputDC GetTicket(BRANOVIK.UserAuthentication.BaseUserIdentityInputDC BaseUserIdentity) {
            return base.Channel.GetTicket(BaseUserIdentity);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetTicket(BRANOVIK.UserAuthentication.BaseUserIdentityInputDC BaseUserIdentity, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTicket(BaseUserIdentity, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public BRANOVIK.UserAuthentication.TicketOutputDC EndGetTicket(System.IAsyncResult result) {
            return base.Channel.EndGetTicket(result);
        }
        
        private System.IAsyncResult OnBeginGetTicket(object[] inValues, System.AsyncCallback callback, object asyncState) {
            BRANOVIK.UserAuthentication.BaseUserIdentityInputDC BaseUserIdentity = ((BRANOVIK.UserAuthentication.BaseUserIdentityInputDC)(inValues[0]));
            return this.BeginGetTicket(BaseUserIdentity, callback, asyncState);
        }
        
        private object[] OnEndGetTicket(System.IAsyncResult result) {
            BRANOVIK.UserAuthentication.TicketOutputDC retVal = this.EndGetTicket(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetTicketCompleted(object state) {
            if ((this.GetTicketCompleted != null)) {
                System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.InvokeAsyncCompletedEventArgs)(state));
                this.GetTicketCompleted(this, new BRANOVIK.UserAuthentication.GetTicketCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void GetTicketAsync(BRANOVIK.UserAuthentication.BaseUserIdentityInputDC BaseUserIdentity) {
            this.GetTicketAsync(BaseUserIdentity, null);
        }
        
        /// <remarks/>
        public void GetTicketAsync(BRANOVIK.UserAuthentication.BaseUserIdentityInputDC BaseUserIdentity, object userState) {
            if ((this.onBeginGetTicketDelegate == null)) {
                this.onBeginGetTicketDelegate = new System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.BeginOperationDelegate(this.OnBeginGetTicket);
            }
            if ((this.onEndGetTicketDelegate == null)) {
                this.onEndGetTicketDelegate = new System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.EndOperationDelegate(this.OnEndGetTicket);
            }
            if ((this.onGetTicketCompletedDelegate == null)) {
                this.onGetTicketCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTicketCompleted);
            }
            base.InvokeAsync(this.onBeginGetTicketDelegate, new object[] {
                        BaseUserIdentity}, this.onEndGetTicketDelegate, this.onGetTicketCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public BRANOVIK.UserAuthentication.AuthenticationOutputDC DigestAuthentication(BRANOVIK.UserAuthentication.DigestAuthenticationInputDC DigestAuthentication1) {
            return base.Channel.DigestAuthentication(DigestAuthentication1);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginDigestAuthentication(BRANOVIK.UserAuthentication.DigestAuthenticationInputDC DigestAuthentication, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginDigestAuthentication(DigestAuthentication, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public BRANOVIK.UserAuthentication.AuthenticationOutputDC EndDigestAuthentication(System.IAsyncResult result) {
            return base.Channel.EndDigestAuthentication(result);
        }
        
        private System.IAsyncResult OnBeginDigestAuthentication(object[] inValues, System.AsyncCallback callback, object asyncState) {
            BRANOVIK.UserAuthentication.DigestAuthenticationInputDC DigestAuthentication = ((BRANOVIK.UserAuthentication.DigestAuthenticationInputDC)(inValues[0]));
            return this.BeginDigestAuthentication(DigestAuthentication, callback, asyncState);
        }
        
        private object[] OnEndDigestAuthentication(System.IAsyncResult result) {
            BRANOVIK.UserAuthentication.AuthenticationOutputDC retVal = this.EndDigestAuthentication(result);
            return new object[] {
                    retVal};
        }
        
        private void OnDigestAuthenticationCompleted(object state) {
            if ((this.DigestAuthenticationCompleted != null)) {
                System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.InvokeAsyncCompletedEventArgs)(state));
                this.DigestAuthenticationCompleted(this, new BRANOVIK.UserAuthentication.DigestAuthenticationCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void DigestAuthenticationAsync(BRANOVIK.UserAuthentication.DigestAuthenticationInputDC DigestAuthentication) {
            this.DigestAuthenticationAsync(DigestAuthentication, null);
        }
        
        /// <remarks/>
        public void DigestAuthenticationAsync(BRANOVIK.UserAuthentication.DigestAuthenticationInputDC DigestAuthentication, object userState) {
            if ((this.onBeginDigestAuthenticationDelegate == null)) {
                this.onBeginDigestAuthenticationDelegate = new System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.BeginOperationDelegate(this.OnBeginDigestAuthentication);
            }
            if ((this.onEndDigestAuthenticationDelegate == null)) {
                this.onEndDigestAuthenticationDelegate = new System.ServiceModel.ClientBase<BRANOVIK.UserAuthentication.IUserAuthentication>.EndOperationDelegate(this.OnEndDigestAuthentication);
            }
            if ((this.onDigestAuthenticationCompletedDelegate == null)) {
                this.onDigestAuthenticationCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnDigestAuthenticationCompleted);
            }
            base.InvokeAsync(this.onBeginDigestAuthenticationDelegate, new object[] {
                        DigestAuthentication}, this.onEndDigestAuthenticationDelegate, this.onDigestAuthenticationCompletedDelegate, userState);
        }
    }
}
