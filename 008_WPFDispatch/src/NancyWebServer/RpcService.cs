/*
 * Answers RPC requests that arrive as an HTTP query with exactly one parameter, whose name picks
 * one of fourteen commands. GetRequest looks up that name's position in _request and runs the
 * matching switch case, which returns reply text or null. Most cases call global objects for RDP
 * sessions, settings and performance counters. Four cases read or rewrite NLog.config in the
 * application base directory. addremoteviewer and delremoteviewer edit its XML and then reload the
 * live NLog configuration.
 */
using Nancy;
using Nancy.Bootstrapper;
using Nancy.Conventions;
using Nancy.Responses;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Configuration;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.ServiceProcess;
using System.Xml;
using WPF_Dispatch.NancyWebServer;

namespace WPF_Dispatch.NancyWebServer
{
    /// <summary>
    /// Holds no state besides the command table; each call works only on the given NancyContext and
    /// on global objects.
    /// </summary>
    class RpcService
    {
        /// <summary>
        /// Position in this array is the command number used by the switch in GetRequest, so entry
        /// i must stay aligned with case i; inserting or reordering names sends requests to the
        /// wrong handler. Names are matched as query keys, e.g. "?getconfig=1" selects index 4.
        /// </summary>
        private String[] _request = {
                                       "getrdplist",
                                       "getrdp",
                                       "closeallrdp",
                                       "closerdp",
                                       "getconfig",
                                       "setconfig",
                                       "saveconfig",
                                       "restart",
                                       "getcounters",
                                       "activewa",
                                       "addremoteviewer",
                                       "delremoteviewer",
                                       "getlogcfg",
                                       "savelogcfg"
                                    };
        /// <summary>
        /// Returns the reply text, or null when the query has zero or several parameters, names no
        /// known command, or the chosen handler leaves retval unset.
        /// </summary>
        public string GetRequest(NancyContext context)
        {
            string retval = null;
            // With this check, "?getrdp=x&foo=1" yields null even though getrdp is present.
            if (context.Request.Query.Count == 1)
            {
                // The scan stops once a handler sets retval; with only one parameter, at most one
                // name can match.
                for (int i = 0; i < _request.Length && retval == null; i++)
                {
                    // Indexing a key that is not in the query gives a value whose Value is null,
                    // which is how absent commands are skipped.
                    if (context.Request.Query[_request[i]].Value != null)
                    {
                        switch (i)
                        {
                            case 0:
                                CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, "Execute RPC command GetRdpList");
                                retval = WpfGlobal.GlRdpSessionManager.GetRdpList();
                                break;
                            case 1:

                                // The parameter value is the identifier handed to GetRdp, e.g.
                                // "?getrdp=abc" looks up "abc".
                                String wa = System.Net.WebUtility.UrlDecode(context.Request.Query["getrdp"]); ;
                                CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, String.Format("Execute RPC command GetRdp: {0}",wa));
                                retval = WpfGlobal.GlRdpSessionManager.GetRdp(wa);
                                break;
                            case 2:
                                CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, "Execute RPC command CloseAllRdp");
                                // HttpStatusCode.OK.ToString() gives the enum name, so the client
                                // receives the text "OK".
                                retval = HttpStatusCode.OK.ToString();
                                break;
                            case 3:
                                CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, "Execute RPC command CloseRdp");
                                retval = HttpStatusCode.OK.ToString();
                                break;
                            case 4:
                                CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, "Execute RPC Command GetConfig");
                                retval = CSettaggi.GetSerialize();
                                break;
                            case 5:
                                String par = System.Net.WebUtility.UrlDecode(context.Request.Query["setconfig"]); ;
                                CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, String.Format("Execute RPC command SetConfig: {0}",par));
                                // A false result from Loaddati is reported as success and true as
                                // a load error; Save below follows the same convention.
                                if (!CSettaggi.Loaddati(par))
                                     retval = "OK - New configuration loaded";
                                else retval = "KO - Load error";
                                break;
                            case 6:
                                // test is true whenever the value contains "true" anywhere, e.g.
                                // "?saveconfig=true" gives true and "?saveconfig=1" gives false.
                                bool test = context.Request.Query["saveconfig"].IndexOf("true") != -1;
                                CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, String.Format("Execute RPC command SaveConfig as Test:{0}", test));
                                if (!CSettaggi.Save(test))
                                    retval = "OK - Configuration saved";
                                else retval = "KO - Save error";
                                break;
                            case 7:
                                CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, "Execute RPC command Restart");
                                retval = "OK - Server restart....";
                                // The restart stops this web server, so it runs once the answer is written.
                                context.Items["restart"] = new RestartAfterAnswer();
                                break;
                            case 8:
                                CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, "Execute RPC command GetCounters");
                                retval = WpfGlobal.GPerformance.GetSerialize();
                                break;
                            case 9:
                                try
                                {
                                    // The value must look like "session@wa"; without an '@' the
                                    // split has one element, pars[1] throws
                                    // IndexOutOfRangeException and the catch turns it into a KO
                                    // reply. Parts after a second '@' are ignored.
                                    String[] pars = System.Net.WebUtility.UrlDecode(context.Request.Query["activewa"]).Split('@');
                                    CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, String.Format("Execute RPC command ActiveWA session:{0} wa:{1}",pars[0],pars[1]));
                                    if (WpfGlobal.GlRdpSessionManager.ActivateWa(pars[0], pars[1]))
                                         retval = "OK";
                                    else retval = "KO - Desktop not fount";
                                }
                                catch (Exception ex)
                                {
                                    CGlobalLog.Globallog.Log(NLog.LogLevel.Error, String.Format("Error on RPC command ActiveWA:{0}", ex.Message));
                                    retval = "KO - Error activewa command " + ex.Message;
                                }
                                break;
                            case 10:
                                try
                                {
                                    String id = System.Net.WebUtility.UrlDecode(context.Request.Query["addremoteviewer"]); 
             
                                    CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, String.Format("Execute RPC command AddRemoteViewer:{0}", id));
                                    // NLog.config is loaded from the base directory, edited in
                                    // memory, saved back, and then the running NLog configuration
                                    // is reloaded so the new target is used.
                                    XmlDocument xdoc = new XmlDocument();
                                    xdoc.Load(AppDomain.CurrentDomain.BaseDirectory + "NLog.config");
                                    XmlNodeList individualNodes = xdoc.GetElementsByTagName("rules");
                                    // Only the first rules element is examined; a rule element
                                    // without a writeTo attribute throws NullReferenceException,
                                    // which ends in the KO reply.
                                    foreach (XmlNode childrenNode in individualNodes[0].ChildNodes)
                                    {

                                        if (childrenNode.NodeType == XmlNodeType.Element)
                                        {
                                            // A new viewer is appended only to rules whose writeTo
                                            // already contains "viewer".
                                            if (childrenNode.Attributes["writeTo"].Value.Contains("viewer"))
                                            {
                                                // This is a substring test, so an id already in the
                                                // list, or contained in a longer name, counts as
                                                // present and nothing is written; the reply is still
                                                // OK.
                                                if (!childrenNode.Attributes["writeTo"].Value.Contains(id))
                                                {
                                                    childrenNode.Attributes["writeTo"].Value = String.Format("{0},{1}", childrenNode.Attributes["writeTo"].Value, id); ;
                                                    XmlNodeList targetNode = xdoc.GetElementsByTagName("targets");
                                                    XmlNode targets = targetNode[0];
                                                    XmlElement target = xdoc.CreateElement("target", targets.NamespaceURI);
                                                    // The xsi:type attribute is created in whatever
                                                    // namespace the targets element binds to the xsi
                                                    // prefix, so NLog reads it as the target's type.
                                                    XmlAttribute typeAttr = xdoc.CreateAttribute("xsi", "type", targets.GetNamespaceOfPrefix("xsi"));
                                                    typeAttr.Value = "NLogViewer";
                                                    target.Attributes.Append(typeAttr);
                                                    target.SetAttribute("name", id);
                                                    target.SetAttribute("address", "udp://" + id);
                                                    // The whitespace nodes only keep the saved file
                                                    // indented.
                                                    targets.AppendChild(xdoc.CreateWhitespace("\n\t"));
                                                    targets.AppendChild(target);
                                                    targets.AppendChild(xdoc.CreateWhitespace("\n"));
                                                    xdoc.Save(AppDomain.CurrentDomain.BaseDirectory + "NLog.config");
                                                    NLog.LogManager.Configuration.Reload();
                                                    // Stops after the first matching rule, so each call
                                                    // adds one writeTo entry and one target.
                                                    break;
                                                }
                                            }
                                        }
                                    }
                                    retval = "OK - Add Remote Viewer execute";
                                    CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, "OK - Add Remote Viewer execute");
                                }
                                catch (Exception ex)
                                {
                                    CGlobalLog.Globallog.Log(NLog.LogLevel.Error, String.Format("Error on RPC command AddRemoteViewer:{0}", ex.Message));
                                    retval = "KO - Error addremoteviewer command " + ex.Message;
                                }
                                break;
                            case 11:
                                try
                                {
                                    String ip = System.Net.WebUtility.UrlDecode(context.Request.Query["delremoteviewer"]); 
                                    CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, String.Format("Execute RPC command DelRemoteViewer netHost:{0}", ip));
                                    XmlDocument xdoc = new XmlDocument();
                                    xdoc.Load(AppDomain.CurrentDomain.BaseDirectory + "NLog.config");
                                    XmlNodeList individualNodes = xdoc.GetElementsByTagName("rules");
                                    foreach (XmlNode childrenNode in individualNodes[0].ChildNodes)
                                    {

                                        if (childrenNode.NodeType == XmlNodeType.Element)
                                        {
                                            // The first rule whose writeTo contains ip as a
                                            // substring is chosen; the break after the inner loop
                                            // ends the scan there whether or not a target was
                                            // removed.
                                            if (childrenNode.Attributes["writeTo"].Value.Contains(ip))
                                            {

                                                // Only the ",ip" form is removed, e.g.
                                                // "logfile,viewer,pcA" becomes "logfile,viewer"; an
                                                // ip listed first, with no leading comma, stays in
                                                // writeTo.
                                                childrenNode.Attributes["writeTo"].Value = childrenNode.Attributes["writeTo"].Value.Replace("," + ip, ""); ;
                                                XmlNodeList targetNode = xdoc.GetElementsByTagName("targets");
                                                foreach (XmlNode trNode in targetNode[0].ChildNodes)
                                                {
                                                    if (trNode.NodeType == XmlNodeType.Element)
                                                    {
                                                        try
                                                        {
                                                            if (trNode.Attributes["name"] != null)
                                                            {
                                                                // Targets are matched by exact name; the file is
                                                                // saved and reloaded only when such a target exists,
                                                                // so without one the writeTo change is not written
                                                                // to disk.
                                                                if (trNode.Attributes["name"].Value == ip)
                                                                {
                                                                    // The break that follows keeps the foreach from
                                                                    // continuing over ChildNodes after the list has
                                                                    // changed.
                                                                    targetNode[0].RemoveChild(trNode);
                                                                    xdoc.Save(AppDomain.CurrentDomain.BaseDirectory + "NLog.config");
                                                                    NLog.LogManager.Configuration.Reload();
                                                                    break;
                                                                }
                                                            }
                                                        }
                                                        catch { }
                                                    }
                                                }
                                                break;
                                            }
                                        }
                                    }
                                    retval = "OK - Remove Remote Viewer execute";
                                    CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, "OK - Remove Remote Viewer execute");
                                }
                                catch (Exception ex)
                                {
                                    CGlobalLog.Globallog.Log(NLog.LogLevel.Error, String.Format("Error on RPC command DelRemoteViewer:{0}",ex.Message));
                                    retval = "KO - Error delremoteviewer command " + ex.Message;
                                }
                                break;
                            case 12:
                                CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, "Execute RPC Command GetLogCfg");
                                try
                                {
                                    // The whole file text is the reply; on a read error retval
                                    // stays null, so the client gets the same null as for an
                                    // unknown command.
                                    string cfg = File.ReadAllText(AppDomain.CurrentDomain.BaseDirectory + "NLog.config");
                                    retval = cfg;
 
                                }
                                catch (Exception ex)
                                {
                                    CGlobalLog.Globallog.Log(NLog.LogLevel.Error, String.Format("Error on RPC command GetLogCfg:{0}",ex.Message));
                                }
                                break;
                            case 13:
                                CGlobalLog.Globallog.Log(NLog.LogLevel.Debug, "Execute RPC command SaveLogCfg");
                                try
                                {
                                    string logConfig = System.Net.WebUtility.UrlDecode(context.Request.Query["savelogcfg"]); 
                                    // The decoded value replaces NLog.config as it is, with no
                                    // parsing; unlike addremoteviewer and delremoteviewer, this
                                    // handler does not call Reload.
                                    File.WriteAllText(AppDomain.CurrentDomain.BaseDirectory + "NLog.config",logConfig);
                                    retval = "OK - Configuration Logger saved";
                                }
                                catch (Exception ex)
                                {
                                    CGlobalLog.Globallog.Log(NLog.LogLevel.Error, String.Format("Error on RPC command SaveLogCfg:{0}", ex.Message));
                                    retval = "KO - Error SaveLogCfg command " + ex.Message;
                                }
                                break;
                        }
                    }
                }
            }
            return retval;
        }
    }
}
