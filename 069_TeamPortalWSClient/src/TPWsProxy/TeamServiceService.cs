// Hand-written ASMX proxy of the TeamPortal "TeamService" (the generated code was missing beyond its
// completion delegate): notifica(destinatario, oggetto, corpo) sends one message to one portal user and
// returns the portal's answer text.
using System;
using System.ComponentModel;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Xml.Serialization;

namespace TeamPortalWSClient.TPWsProxy
{
    [WebServiceBinding(Name = "TeamServicePortBinding", Namespace = "http://www.solradex.com/")]
    public class TeamServiceService : SoapHttpClientProtocol
    {
        private System.Threading.SendOrPostCallback notificaOperationCompleted;

        public event notificaCompletedEventHandler notificaCompleted;

        [SoapDocumentMethod("", RequestNamespace = "http://www.solradex.com/", ResponseNamespace = "http://www.solradex.com/",
            Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        [return: XmlElement("return", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string notifica([XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)] string destinatario,
                               [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)] string oggetto,
                               [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)] string corpo)
        {
            object[] results = Invoke("notifica", new object[] { destinatario, oggetto, corpo });
            return (string)results[0];
        }

        public void notificaAsync(string destinatario, string oggetto, string corpo, object userState = null)
        {
            if (notificaOperationCompleted == null)
                notificaOperationCompleted = OnnotificaOperationCompleted;
            InvokeAsync("notifica", new object[] { destinatario, oggetto, corpo }, notificaOperationCompleted, userState);
        }

        private void OnnotificaOperationCompleted(object arg)
        {
            if (notificaCompleted != null)
            {
                InvokeCompletedEventArgs invokeArgs = (InvokeCompletedEventArgs)arg;
                notificaCompleted(this, new notificaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
    }

    public class notificaCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;

        internal notificaCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public string Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (string)results[0];
            }
        }
    }
}
