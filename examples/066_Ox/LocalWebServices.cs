// A stand-in for the remote web services, for the example only: it answers on 127.0.0.1 the
// sign-in (TokenServices) and OrderGet with fixed sample data, in the XML form of the services.
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;

namespace OxExample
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
                string reply = "<html/>";
                if (body.Contains("Method=TokenServices"))
                    reply = Result("<Data>12;Sample shop;1;en;GB;false;true;shop@example.com;826</Data>");
                else if (body.Contains("Method=OrderGet"))
                    reply = Result("<Data><OxID>42</OxID></Data>");
                byte[] bytes = Encoding.UTF8.GetBytes(reply);
                context.Response.OutputStream.Write(bytes, 0, bytes.Length);
                context.Response.Close();
            }
        }

        private static string Result(string data)
        {
            return "<?xml version=\"1.0\" encoding=\"utf-8\"?><ResultService><StatusCode>200</StatusCode>" + data + "</ResultService>";
        }

        public void Dispose()
        {
            listener.Close();
        }
    }
}
