/*
 * Exposes HTTP admin routes for a load balancer's master node through Nancy: an RPC read, and
 * form-driven add, update, status and test operations on slave servers. The add and update routes
 * work on the shared remote-server registry reached through Global.LoadBalancerServer. They
 * register a server by serializing a RemoteServerBase to JSON for CaricaServer, then persist the
 * registry with Save. Each form route catches every exception, logs it through HostLog and answers
 * 500, so callers only see a status code.
 */
using System;
using System.Linq;
using System.Text;
using Newtonsoft.Json;

using Nancy.Extensions;

using apd.Sockets;
using apd.Sockets.Event;
using apd.WebSockets.Rfc6455;
using apd.Sockets.Asynchronous;

using Nancy;

namespace QuaveVan.Webserver
{
    public class MasterModule : NancyModule
    {
        /// <summary>
        /// Routes are registered in the constructor, which Nancy runs when it creates the module.
        /// </summary>
        public MasterModule()
        {
            // Rotta per la richiesta RPC
            Get["/master/admin"] = _ =>
            {
                // A new RpcService is built for each request and is handed the whole Nancy context
                // to produce the JSON text.
                var rpc = new RpcService();
                string response = rpc.GetRequest(Context);
                // A null result from the RPC service becomes 501 instead of an empty body.
                if(response == null)
                    return HttpStatusCode.NotImplemented;

                // The body is encoded once here; the Contents delegate captures the byte array and
                // writes it only when Nancy streams the response.
                byte[] jsonBytes = Encoding.UTF8.GetBytes(response);

                return new Response()
                {
                    ContentType = "application/json",
                    Contents = x => x.Write(jsonBytes, 0, jsonBytes.Length)
                };
            };

            // Rotta per l'aggiunta di uno slave
            Post["/master/admin/addslave"] = _ => 
            {
                try
                {
                    // Form values are read dynamically, so a missing or unconvertible field throws
                    // at assignment and ends in the catch below as 500.
                    dynamic dati = this.Context.Request.Form;
                    var slaveinf = new RemoteServerBase
                    {
                        Description = dati["slavedesc"],
                        ServerEndPoint = dati["slaveip"],
                        MaxSession = dati["maxsession"],
                        BaseUri = dati["baseuri"]
                    };

                    // A true result from CaricaServer is handled as a failure and turned into an
                    // exception, so Save is never reached in that case.
                    if (Global.LoadBalancerServer.GetRemoteServer().CaricaServer(JsonConvert.SerializeObject(slaveinf, Formatting.None)))
                        throw new Exception(string.Format("Errore caricamento nuovo Slave: {0} !", dati["slaveip"]));

                    // Save follows the same convention: true aborts with an exception after the
                    // server has already been loaded.
                    if (Global.LoadBalancerServer.GetRemoteServer().Save())
                        throw new Exception(string.Format("Errore salvataggio configurazione remote server: {0} !", dati["slaveip"]));

                    // Loggo la modifica
                    HostLog.Info(string.Format("{0} POST ADDSLAVE: {1}", DateTime.Now, dati["slaveip"]));

                    return HttpStatusCode.OK;
                }
                catch (Exception excp)
                {
                    HostLog.Error(string.Format("{0} POST ADDSLAVE: {1}", DateTime.Now, excp.Message));
                    return HttpStatusCode.InternalServerError;
                }
            };

            // Rotta per la modifica di uno slave
            Put["/master/admin/updslave"] = _ =>
            {
                try
                {
                    dynamic dati = this.Context.Request.Form;

                    string slavekey = dati["slavekey"];
                    if (slavekey.Contains(":")) slavekey = slavekey.Split(':')[0];

                    var server = Global.LoadBalancerServer.GetRemoteServer().GetServers().FirstOrDefault(x => x.ServerIpOrName == slavekey);

                    // When found, the stored server object is changed in place, and MaxSession is
                    // set to 0 instead of being read from the form.
                    if (server != null)
                    {
                        server.Description = dati["slavedesc"];
                        server.ServerEndPoint = dati["slaveip"];
                        server.MaxSession = 0;
                        server.BaseUri = dati["baseuri"];
                    }
                    else
                    {
                        // An unknown key is not rejected: it is logged and the slave is created
                        // with the same steps as the add route.
                        HostLog.Error(string.Format("Il server richiesto non esiste in configurazione: {0} !", slavekey));
                        HostLog.Info(string.Format("Passo in creazione dello slave {0}", dati["slaveip"]));

                        var slaveinf = new RemoteServerBase
                        {
                            Description = dati["slavedesc"],
                            ServerEndPoint = dati["slaveip"],
                            MaxSession = dati["maxsession"],
                            BaseUri = dati["baseuri"]
                        };

                        if (Global.LoadBalancerServer.GetRemoteServer().CaricaServer(JsonConvert.SerializeObject(slaveinf, Formatting.None)))
                            throw new Exception(string.Format("Errore aggiornamento slave {0} nella creazione !", slavekey));
                    }

                    // Save runs on both branches, so an in-place edit and a new registration are
                    // both persisted.
                    if (Global.LoadBalancerServer.GetRemoteServer().Save())
                        throw new Exception(string.Format("Errore salvataggio configurazione remote server in aggiornamento: {0} !", slavekey));

                    // Loggo la modifica
                    HostLog.Info(string.Format("{0} PUT UPDSLAVE: {1}", DateTime.Now, dati["slaveip"]));

                    return HttpStatusCode.OK;
                }
                catch (Exception excp)
                {
                    HostLog.Error(string.Format("{0} PUT UPDSLAVE: {1}", DateTime.Now, excp.Message));
                    return HttpStatusCode.InternalServerError;
                }
            };

            // Rotta per aggiornare lo stato di un server
            Post["/master/admin/slavestatus"] = _ =>
            {
                try
                {
                    dynamic dati = this.Context.Request.Form;
                    string server = dati["slaveip"];
                    // Enum.Parse is case-sensitive and throws on a name outside ServerStatus,
                    // which this route reports as 500.
                    var status = (ServerStatus)Enum.Parse(typeof(ServerStatus), dati["status"]);
                    // Keeps the text before the first colon, the same result the update route gets
                    // from Split.
                    if (server.Contains(":")) server = server.Substring(0, server.IndexOf(':'));

                    // The status is written straight onto the object returned by GetServerInfo; no
                    // Save follows, unlike the add and update routes.
                    Global.LoadBalancerServer.GetRemoteServer().GetServerInfo(server).Status = status;

                    // Loggo la modifica
                    HostLog.Info(string.Format("{0} POST Update Status: {1}", DateTime.Now, server));

                    return HttpStatusCode.OK;
                }
                catch (Exception ex)
                {
                    HostLog.Error(string.Format("{0} POST Update Status: {1}", DateTime.Now, ex.Message));
                    return HttpStatusCode.InternalServerError;
                }
            };

            // Rotta per testare uno slave
            Post["/master/admin/testslave"] = _ =>
            {
                try
                {
                    dynamic dati = this.Context.Request.Form;
                    string server = dati["slaveip"];
                    // Only the host part is kept and logged; nothing else is done with the
                    // address.
                    if (server.Contains(":")) server = server.Substring(0, server.IndexOf(':'));

                    // Loggo la richiesta
                    HostLog.Info(string.Format("{0} POST test slave: {1}", DateTime.Now, server));

                    // Answers 200 once the address has been read and logged.
                    return HttpStatusCode.OK;
                }
                catch (Exception excp)
                {
                    HostLog.Error(string.Format("{0} POST test slave: {1}", DateTime.Now, excp.Message));
                    return HttpStatusCode.InternalServerError;
                }
            };
        }
    }
}
