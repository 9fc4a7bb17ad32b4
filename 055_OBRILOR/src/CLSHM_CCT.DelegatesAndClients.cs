#define DEBUG

using System;
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using System.Security.Cryptography.X509Certificates;
using SolraDex.Alyante.Security;
using SolraDex.AlyCE.Common;
using OBRILOR.Classi;
using SolraDex.AlyCE.CustomControls;
using System.ServiceModel;
using System.ServiceModel.Channels;
using SolraDex.WebUtilities;
using OBRILOR.FileTransfer;
using OBRILOR.ServizioCS;
using OBRILOR.UserAuthentication;
using SolraDex.Alyante.Common.AlyExpress;

namespace OBRILOR
{
    public partial class CLSHM_CCT : ICLSHM_CCT
    {
        private enum enTipoFirma
        {
            LorbeZoSign,
            TsLegacy
        }

        [ComVisible(false)]
        public delegate void BeforePubblicaHandler_v2(bool Cancel);

        [ComVisible(false)]
        public delegate void ChangeFormCaptionHandler_v2(string Title);

        [ComVisible(false)]
        public delegate void ErroreCCTHandler(string Message, int code);

        [ComVisible(false)]
        public delegate void FirmaHandler_v2(string fPath, ref string fSigned);

        [ComVisible(false)]
        public delegate void GetDocumentoArchiviatoHandler_v2(ref string fPath);

        [ComVisible(false)]
        public delegate void ImportazioneEseguitaHandler_v2(int Nuovi, int Esistenti);

        [ComVisible(false)]
        public delegate void PubblicazioneTerminataHandler_v2();
    }
    internal class CustomHTTPBinding : Binding
    {
        public CustomHTTPBinding(bool HttpsMode)
        {
            InitializeValue(HttpsMode);
        }
        public override BindingElementCollection CreateBindingElements()
        {
            BindingElementCollection bindingElements = new BindingElementCollection();
            bindingElements.Add(encoding);
            bindingElements.Add(transport);
            return bindingElements;
        }

        public override string Scheme
        {
            get
            {
                return transport.Scheme;
            }
        }

        private void InitializeValue(bool HttpsMode)
        {
            if (HttpsMode)
                transport = new HttpsTransportBindingElement();
            else
                transport = new HttpTransportBindingElement();

            encoding = new BinaryMessageEncodingBindingElement();
            transport.MaxReceivedMessageSize = int.MaxValue;
            transport.MaxBufferPoolSize = int.MaxValue;
        }

        private System.ServiceModel.Channels.TransportBindingElement transport;
        private System.ServiceModel.Channels.BinaryMessageEncodingBindingElement encoding;
    }
}

namespace OBRILOR.UserAuthentication
{
    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [SerializableAttribute()]
    [DebuggerStepThroughAttribute()]
    [DataContractAttribute(Name = "TicketOutputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class TicketOutputDC : BaseOutputDataContract
    {
        [OptionalFieldAttribute()]
        private string ClientIPAddressField;
        [OptionalFieldAttribute()]
        private string TicketField;
        [DataMemberAttribute()]
        internal string ClientIPAddress
        {
            get
            {
                return this.ClientIPAddressField;
            }
            set
            {
                if ((object.ReferenceEquals(this.ClientIPAddressField, value) != true))
                {
                    this.ClientIPAddressField = value;
                    this.RaisePropertyChanged("ClientIPAddress");
                }
            }
        }
        [DataMemberAttribute()]
        internal string Ticket
        {
            get
            {
                return this.TicketField;
            }
            set
            {
                if ((object.ReferenceEquals(this.TicketField, value) != true))
                {
                    this.TicketField = value;
                    this.RaisePropertyChanged("Ticket");
                }
            }
        }
    }

    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [SerializableAttribute()]
    [DebuggerStepThroughAttribute()]
    [DataContractAttribute(Name = "AuthenticationOutputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class AuthenticationOutputDC : BaseOutputDataContract
    {
        [OptionalFieldAttribute()]
        private UserIdentityDC UserIdentityField;
        [DataMemberAttribute()]
        internal UserIdentityDC UserIdentity
        {
            get
            {
                return this.UserIdentityField;
            }
            set
            {
                if ((object.ReferenceEquals(this.UserIdentityField, value) != true))
                {
                    this.UserIdentityField = value;
                    this.RaisePropertyChanged("UserIdentity");
                }
            }
        }
    }

    [DebuggerStepThroughAttribute()]
    [GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    internal class UserAuthenticationClient : System.ServiceModel.ClientBase<IUserAuthentication>, IUserAuthentication
    {
        public UserAuthenticationClient()
        {
        }

        public UserAuthenticationClient(string endpointConfigurationName)
                : base(endpointConfigurationName)
        {
        }

        public UserAuthenticationClient(string endpointConfigurationName, string remoteAddress)
                : base(endpointConfigurationName, remoteAddress)
        {
        }

        public UserAuthenticationClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress)
                : base(endpointConfigurationName, remoteAddress)
        {
        }

        public UserAuthenticationClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress)
                : base(binding, remoteAddress)
        {
        }

        public AuthenticationOutputDC BasicAuthentication(BasicAuthenticationInputDC BasicAuthentication1)
        {
            return base.Channel.BasicAuthentication(BasicAuthentication1);
        }

        public TicketOutputDC GetTicket(BaseUserIdentityInputDC BaseUserIdentity)
        {
            return base.Channel.GetTicket(BaseUserIdentity);
        }

        public AuthenticationOutputDC DigestAuthentication(DigestAuthenticationInputDC DigestAuthentication1)
        {
            return base.Channel.DigestAuthentication(DigestAuthentication1);
        }
    }
}

namespace OBRILOR.ServizioCS
{
    [System.Runtime.Serialization.DataContractAttribute(Name = "UserIdentityInputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    internal class UserIdentityInputDC : BaseUserIdentityInputDC
    {
        private string SecurityTokenField;
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired = true, EmitDefaultValue = false)]
        internal string SecurityToken
        {
            get
            {
                return this.SecurityTokenField;
            }
            set
            {
                if ((object.ReferenceEquals(this.SecurityTokenField, value) != true))
                {
                    this.SecurityTokenField = value;
                    this.RaisePropertyChanged("SecurityToken");
                }
            }
        }
    }
}
