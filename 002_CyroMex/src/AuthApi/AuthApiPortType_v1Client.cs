namespace CyroMex.AuthApi {
    using System;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    internal class AuthApiPortType_v1Client : System.ServiceModel.ClientBase<CyroMex.AuthApi.AuthApiPortType_v1>, CyroMex.AuthApi.AuthApiPortType_v1 {
        private BeginOperationDelegate onBegingetNonceDelegate;
        private EndOperationDelegate onEndgetNonceDelegate;
        private System.Threading.SendOrPostCallback ongetNonceCompletedDelegate;
        private BeginOperationDelegate onBeginverifyDigestDelegate;
        private EndOperationDelegate onEndverifyDigestDelegate;
        private System.Threading.SendOrPostCallback onverifyDigestCompletedDelegate;
        private BeginOperationDelegate onBeginverifyTokenDelegate;
        private EndOperationDelegate onEndverifyTokenDelegate;
        private System.Threading.SendOrPostCallback onverifyTokenCompletedDelegate;
        private BeginOperationDelegate onBeginhealthDelegate;
        private EndOperationDelegate onEndhealthDelegate;
        private System.Threading.SendOrPostCallback onhealthCompletedDelegate;
        public AuthApiPortType_v1Client() {
        }
        
        public AuthApiPortType_v1Client(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public AuthApiPortType_v1Client(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public AuthApiPortType_v1Client(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public AuthApiPortType_v1Client(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public event System.EventHandler<getNonceCompletedEventArgs> getNonceCompleted;
        
        public event System.EventHandler<verifyDigestCompletedEventArgs> verifyDigestCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> verifyTokenCompleted;
        
        public event System.EventHandler<healthCompletedEventArgs> healthCompleted;
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        getNonceResponse CyroMex.AuthApi.AuthApiPortType_v1.getNonce(getNonce request) {
            return base.Channel.getNonce(request);
        }
        
        public string getNonce(string id) {
            getNonce inValue = new getNonce();
            inValue.id = id;
            getNonceResponse retVal = ((CyroMex.AuthApi.AuthApiPortType_v1)(this)).getNonce(inValue);
            return retVal.nonce;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult CyroMex.AuthApi.AuthApiPortType_v1.BegingetNonce(getNonce request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetNonce(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetNonce(string id, System.AsyncCallback callback, object asyncState) {
            getNonce inValue = new getNonce();
            inValue.id = id;
            return ((CyroMex.AuthApi.AuthApiPortType_v1)(this)).BegingetNonce(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        getNonceResponse CyroMex.AuthApi.AuthApiPortType_v1.EndgetNonce(System.IAsyncResult result) {
            return base.Channel.EndgetNonce(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndgetNonce(System.IAsyncResult result) {
            getNonceResponse retVal = ((CyroMex.AuthApi.AuthApiPortType_v1)(this)).EndgetNonce(result);
            return retVal.nonce;
        }
        
        private System.IAsyncResult OnBegingetNonce(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string id = ((string)(inValues[0]));
            return this.BegingetNonce(id, callback, asyncState);
        }
        
        private object[] OnEndgetNonce(System.IAsyncResult result) {
            string retVal = this.EndgetNonce(result);
            return new object[] {
                    retVal};
        }
        
        private void OngetNonceCompleted(object state) {
            if ((this.getNonceCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.getNonceCompleted(this, new getNonceCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getNonceAsync(string id) {
            this.getNonceAsync(id, null);
        }
        
        public void getNonceAsync(string id, object userState) {
            if ((this.onBegingetNonceDelegate == null)) {
                this.onBegingetNonceDelegate = new BeginOperationDelegate(this.OnBegingetNonce);
            }
            if ((this.onEndgetNonceDelegate == null)) {
                this.onEndgetNonceDelegate = new EndOperationDelegate(this.OnEndgetNonce);
            }
            if ((this.ongetNonceCompletedDelegate == null)) {
                this.ongetNonceCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetNonceCompleted);
            }
            base.InvokeAsync(this.onBegingetNonceDelegate, new object[] {
                        id}, this.onEndgetNonceDelegate, this.ongetNonceCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        verifyDigestResponse CyroMex.AuthApi.AuthApiPortType_v1.verifyDigest(verifyDigest request) {
            return base.Channel.verifyDigest(request);
        }
        
        public string verifyDigest(string id, string digest) {
            verifyDigest inValue = new verifyDigest();
            inValue.id = id;
            inValue.digest = digest;
            verifyDigestResponse retVal = ((CyroMex.AuthApi.AuthApiPortType_v1)(this)).verifyDigest(inValue);
            return retVal.token;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult CyroMex.AuthApi.AuthApiPortType_v1.BeginverifyDigest(verifyDigest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginverifyDigest(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginverifyDigest(string id, string digest, System.AsyncCallback callback, object asyncState) {
            verifyDigest inValue = new verifyDigest();
            inValue.id = id;
            inValue.digest = digest;
            return ((CyroMex.AuthApi.AuthApiPortType_v1)(this)).BeginverifyDigest(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        verifyDigestResponse CyroMex.AuthApi.AuthApiPortType_v1.EndverifyDigest(System.IAsyncResult result) {
            return base.Channel.EndverifyDigest(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndverifyDigest(System.IAsyncResult result) {
            verifyDigestResponse retVal = ((CyroMex.AuthApi.AuthApiPortType_v1)(this)).EndverifyDigest(result);
            return retVal.token;
        }
        
        private System.IAsyncResult OnBeginverifyDigest(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string id = ((string)(inValues[0]));
            string digest = ((string)(inValues[1]));
            return this.BeginverifyDigest(id, digest, callback, asyncState);
        }
        
        private object[] OnEndverifyDigest(System.IAsyncResult result) {
            string retVal = this.EndverifyDigest(result);
            return new object[] {
                    retVal};
        }
        
        private void OnverifyDigestCompleted(object state) {
            if ((this.verifyDigestCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.verifyDigestCompleted(this, new verifyDigestCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void verifyDigestAsync(string id, string digest) {
            this.verifyDigestAsync(id, digest, null);
        }
        
        public void verifyDigestAsync(string id, string digest, object userState) {
            if ((this.onBeginverifyDigestDelegate == null)) {
                this.onBeginverifyDigestDelegate = new BeginOperationDelegate(this.OnBeginverifyDigest);
            }
            if ((this.onEndverifyDigestDelegate == null)) {
                this.onEndverifyDigestDelegate = new EndOperationDelegate(this.OnEndverifyDigest);
            }
            if ((this.onverifyDigestCompletedDelegate == null)) {
                this.onverifyDigestCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnverifyDigestCompleted);
            }
            base.InvokeAsync(this.onBeginverifyDigestDelegate, new object[] {
                        id,
                        digest}, this.onEndverifyDigestDelegate, this.onverifyDigestCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        verifyTokenResponse CyroMex.AuthApi.AuthApiPortType_v1.verifyToken(verifyToken request) {
            return base.Channel.verifyToken(request);
        }
        
        public void verifyToken(string id, string token) {
            verifyToken inValue = new verifyToken();
            inValue.id = id;
            inValue.token = token;
            ((CyroMex.AuthApi.AuthApiPortType_v1)(this)).verifyToken(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult CyroMex.AuthApi.AuthApiPortType_v1.BeginverifyToken(verifyToken request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginverifyToken(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginverifyToken(string id, string token, System.AsyncCallback callback, object asyncState) {
            verifyToken inValue = new verifyToken();
            inValue.id = id;
            inValue.token = token;
            return ((CyroMex.AuthApi.AuthApiPortType_v1)(this)).BeginverifyToken(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        verifyTokenResponse CyroMex.AuthApi.AuthApiPortType_v1.EndverifyToken(System.IAsyncResult result) {
            return base.Channel.EndverifyToken(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndverifyToken(System.IAsyncResult result) {
            ((CyroMex.AuthApi.AuthApiPortType_v1)(this)).EndverifyToken(result);
        }
        
        private System.IAsyncResult OnBeginverifyToken(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string id = ((string)(inValues[0]));
            string token = ((string)(inValues[1]));
            return this.BeginverifyToken(id, token, callback, asyncState);
        }
        
        private object[] OnEndverifyToken(System.IAsyncResult result) {
            this.EndverifyToken(result);
            return null;
        }
        
        private void OnverifyTokenCompleted(object state) {
            if ((this.verifyTokenCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.verifyTokenCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void verifyTokenAsync(string id, string token) {
            this.verifyTokenAsync(id, token, null);
        }
        
        public void verifyTokenAsync(string id, string token, object userState) {
            if ((this.onBeginverifyTokenDelegate == null)) {
                this.onBeginverifyTokenDelegate = new BeginOperationDelegate(this.OnBeginverifyToken);
            }
            if ((this.onEndverifyTokenDelegate == null)) {
                this.onEndverifyTokenDelegate = new EndOperationDelegate(this.OnEndverifyToken);
            }
            if ((this.onverifyTokenCompletedDelegate == null)) {
                this.onverifyTokenCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnverifyTokenCompleted);
            }
            base.InvokeAsync(this.onBeginverifyTokenDelegate, new object[] {
                        id,
                        token}, this.onEndverifyTokenDelegate, this.onverifyTokenCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        healthResponse CyroMex.AuthApi.AuthApiPortType_v1.health(health request) {
            return base.Channel.health(request);
        }
        
        public string health() {
            health inValue = new health();
            healthResponse retVal = ((CyroMex.AuthApi.AuthApiPortType_v1)(this)).health(inValue);
            return retVal.health_response;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult CyroMex.AuthApi.AuthApiPortType_v1.Beginhealth(health request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.Beginhealth(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult Beginhealth(System.AsyncCallback callback, object asyncState) {
            health inValue = new health();
            return ((CyroMex.AuthApi.AuthApiPortType_v1)(this)).Beginhealth(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        healthResponse CyroMex.AuthApi.AuthApiPortType_v1.Endhealth(System.IAsyncResult result) {
            return base.Channel.Endhealth(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string Endhealth(System.IAsyncResult result) {
            healthResponse retVal = ((CyroMex.AuthApi.AuthApiPortType_v1)(this)).Endhealth(result);
            return retVal.health_response;
        }
        
        private System.IAsyncResult OnBeginhealth(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return this.Beginhealth(callback, asyncState);
        }
        
        private object[] OnEndhealth(System.IAsyncResult result) {
            string retVal = this.Endhealth(result);
            return new object[] {
                    retVal};
        }
        
        private void OnhealthCompleted(object state) {
            if ((this.healthCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.healthCompleted(this, new healthCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void healthAsync() {
            this.healthAsync(null);
        }
        
        public void healthAsync(object userState) {
            if ((this.onBeginhealthDelegate == null)) {
                this.onBeginhealthDelegate = new BeginOperationDelegate(this.OnBeginhealth);
            }
            if ((this.onEndhealthDelegate == null)) {
                this.onEndhealthDelegate = new EndOperationDelegate(this.OnEndhealth);
            }
            if ((this.onhealthCompletedDelegate == null)) {
                this.onhealthCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnhealthCompleted);
            }
            base.InvokeAsync(this.onBeginhealthDelegate, null, this.onEndhealthDelegate, this.onhealthCompletedDelegate, userState);
        }
    }
}
