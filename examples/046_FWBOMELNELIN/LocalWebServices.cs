// A stand-in for the remote web services, for the example only: it answers on 127.0.0.1 the
// sign-in (TokenServices), TaxRateGetList and ShippingTypeGetList with fixed sample data, in the
// XML form of the services.
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;

namespace MelnelinExample
{
    internal sealed class LocalWebServices : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();

        public LocalWebServices(string prefix)
        {
            listener.Prefixes.Add(prefix);
            listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        private void Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); }
                catch (HttpListenerException) { return; }
                string body = new StreamReader(context.Request.InputStream).ReadToEnd();
                string reply = Result("<StatusCode>500</StatusCode><ErrorDetails>Unknown method</ErrorDetails>");
                if (body.Contains("Method=TokenServices"))
                    reply = Result("<StatusCode>200</StatusCode><Data>12;Sample shop;1;it;IT;false;true;shop@example.com;978</Data>");
                else if (body.Contains("Method=TaxRateGetList"))
                    reply = Result("<StatusCode>200</StatusCode><Data><TaxRateIDs><TaxRateID><Code>22</Code><Name>IVA 22%</Name><Value>22</Value></TaxRateID></TaxRateIDs></Data>");
                else if (body.Contains("Method=ShippingTypeGetList"))
                    reply = Result("<StatusCode>200</StatusCode><Data><ShippingTypeIDs><ShippingTypeID><OxID>3</OxID><Name>Corriere</Name></ShippingTypeID></ShippingTypeIDs></Data>");
                byte[] bytes = Encoding.UTF8.GetBytes(reply);
                context.Response.OutputStream.Write(bytes, 0, bytes.Length);
                context.Response.Close();
            }
        }

        private static string Result(string content)
        {
            return "<?xml version=\"1.0\" encoding=\"utf-8\"?><ResultService>" + content + "</ResultService>";
        }

        public void Dispose()
        {
            listener.Close();
        }
    }
}
