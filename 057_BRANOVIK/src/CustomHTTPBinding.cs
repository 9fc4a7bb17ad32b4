/*
 * Builds a custom WCF binding that pairs an HTTP or HTTPS transport with a SOAP 1.2 text or MTOM
 * encoder. The constructor picks both elements once, CreateBindingElements hands them out encoder
 * first, and Scheme reports the transport's scheme.
 */
using System.ServiceModel.Channels;
using System.ServiceModel;
using System.Security;

namespace BRANOVIK
{
    class CustomHTTPBinding : System.ServiceModel.Channels.Binding
    {
        private TransportBindingElement transport;
        private MessageEncodingBindingElement encoding;
        public CustomHTTPBinding(bool HttpsMode, int type = 0)
        {
            InitializeValue(type, HttpsMode);
        }
        public override BindingElementCollection CreateBindingElements()
        {
            BindingElementCollection beColl = new BindingElementCollection();
            // The encoder is added before the transport because WCF requires the transport element
            // to be last in the stack.
            beColl.Add(encoding);
            beColl.Add(transport);
            return beColl;
        }
        public override string Scheme
        {
            get
            {
                return transport.Scheme;
            }
        }
        private void InitializeValue(int type, bool HttpsMode)
        {         
            transport = HttpsMode ? new HttpsTransportBindingElement() : new HttpTransportBindingElement();
            // Only type 0 gives text encoding; any other value, such as 1 or -1, gives MTOM.
            if (type == 0) encoding = new System.ServiceModel.Channels.TextMessageEncodingBindingElement();
            else encoding = new MtomMessageEncodingBindingElement();                               
            encoding.MessageVersion = System.ServiceModel.Channels.MessageVersion.Soap12;
            // Setting int.MaxValue raises the default limit of 65536 bytes, so large messages are
            // not rejected.
            transport.MaxReceivedMessageSize = int.MaxValue;
            transport.MaxBufferPoolSize = int.MaxValue;
        }
    }
}
